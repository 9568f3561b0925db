Imports System.Text.RegularExpressions

Namespace Util
''' <summary>
''' Expressões regulares globais para o sistema
''' </summary>
Public Class Regex

    ''' <summary>
    ''' Expressão regular que identifica um caractere não-numérico
    ''' </summary>
    Public Shared NonDigit As New System.Text.RegularExpressions.Regex("\D")

    ''' <summary>
    ''' Expressão regular que identifica um CPF válido separado por pontos
    ''' </summary>
    Public Shared CpfFormatado As New System.Text.RegularExpressions.Regex("(\d{3}\.){2}\d{3}\-\d{2}")

    ''' <summary>
    ''' Expressão regular que identifica um CNPJ válido separado por pontos
    ''' </summary>
    Public Shared CnpjFormatado As New System.Text.RegularExpressions.Regex("\d{2}(\.\d{3}){2}/\d{4}\-\d{2}")

End Class
End Namespace
