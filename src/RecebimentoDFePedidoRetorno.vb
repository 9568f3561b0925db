''' <summary>
''' Objeto contendo os dados de retorno dos Web Services
''' </summary>
Public Class RecebimentoDFePedidoRetorno

    ''' <summary>
    ''' Resultado do envio
    ''' </summary>
    Public Property resultado As RecebimentoDFePedidoResultado

    ''' <summary>
    ''' Descrição do resultado do envio
    ''' </summary>
    Public Property resultadoDesc As String

    ''' <summary>
    ''' Resultado do processamento da nota fiscal
    ''' </summary>
    Public Property resultadoProcessamentoDFe As ProcessamentoXML

    ''' <summary>
    ''' Descrição do resultado do processamento da nota fiscal
    ''' </summary>
    Public Property resultadoProcessamentoDFeDesc As String


End Class
