Namespace Util

''' <summary>
''' Funções de formatação
''' </summary>
Public Class Formatacao

    ''' <summary>
    ''' Two-digit year, month and day, the same pattern MoverArquivoEnviado uses for folder names.
    ''' </summary>
    Public Shared Function ToYyMmDd(ByRef d As Date) As String
        Return d.ToString("yyMMdd")
    End Function

    ''' <summary>
    ''' Uses the 24-hour clock.
    ''' </summary>
    Public Shared Function ToHhMmSs(ByRef d As Date) As String
        Return d.ToString("HHmmss")
    End Function

    ''' <summary>
    ''' Formatar CPF/CNPJ para utilização em pesquisa
    ''' </summary>
    ''' <param name="cpfCnpj">CPF ou CNPJ a ser formatado</param>
    Public Shared Function FormatarCpfCnpj(ByRef cpfCnpj As String)
        If (IsNothing(cpfCnpj)) Then Return ""

        ' Inserts run from right to left so earlier positions do not shift. For example,
        ' 12345678901 becomes 123.456.789-01. Any length other than 11 or 14 returns an empty
        ' string.
        If (cpfCnpj.Length = 11) Then
            '99999999999
            Return cpfCnpj.Insert(9, "-").Insert(6, ".").Insert(3, ".")
        ElseIf (cpfCnpj.Length = 14) Then
            '12345678901234
            Return cpfCnpj.Insert(12, "-").Insert(8, "/").Insert(5, ".").Insert(2, ".")
        End If

        Return ""
    End Function

    Public Shared Function RemoverFormatacaoCpfCnpj(ByRef cpfCnpj As String)
        If (IsNothing(cpfCnpj)) Then Return ""

        ' Every non-digit is removed, and the stripped value is written back through ByRef even
        ' when the length check then returns an empty string.
        cpfCnpj = System.Text.RegularExpressions.Regex.Replace(cpfCnpj, "[^0-9]", "")

        If (cpfCnpj.Length <> 11 AndAlso cpfCnpj.Length <> 14) Then
            Return ""
        End If

        Return cpfCnpj
    End Function
End Class
End Namespace
