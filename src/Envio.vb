''' <summary>
''' Registro de um envio de arquivo ao web service
''' </summary>
Public Class Envio

    ''' <summary>
    ''' Identificador do registro no histórico de envios
    ''' </summary>
    Public Property id As Integer

    ''' <summary>
    ''' Caminho do arquivo no diretório de leitura
    ''' </summary>
    Public Property caminhoOriginal As String

    ''' <summary>
    ''' Caminho para onde o arquivo foi movido (vazio se não foi movido)
    ''' </summary>
    Public Property caminhoNovo As String

    ''' <summary>
    ''' Resultado do envio: positivo é um ProcessamentoXML; negativo, o RecebimentoDFePedidoResultado negado
    ''' </summary>
    Public Property resultado As Integer

    ''' <summary>
    ''' Data e hora do envio
    ''' </summary>
    Public Property dataHora As Date

    ''' <summary>
    ''' Nome do arquivo original
    ''' </summary>
    Public ReadOnly Property NomeArquivo As String
        Get
            Return IO.Path.GetFileName(caminhoOriginal)
        End Get
    End Property

End Class
