Imports System.Xml

''' <summary>
''' Objeto contendo os dados para envio de documentos para recebimento
''' </summary>
Public Class RecebimentoDFePedido

    Sub New()
        versao = "2.0"
        codigoApp = AppDesktop.EnviadorXml
    End Sub

    ''' <summary>
    ''' CPF/CNPJ
    ''' </summary>
    Public Property cpfCnpj As String

    ''' <summary>
    ''' Chave de uso
    ''' </summary>
    Public Property chave As String

    ''' <summary>
    ''' Versão do XML de envio. Valor fixo '2.0'
    ''' </summary>
    Public Property versao As String

    ''' <summary>
    ''' Código do aplicativo utilizado para envio do XML
    ''' </summary>
    Public Property codigoApp As AppDesktop

    ''' <summary>
    ''' XML a ser enviado pelo Web Service
    ''' </summary>
    Public Property xml As String

End Class
