Imports System.Reflection

Namespace Util
Public Class FuncoesBasicas

    Public Shared Function ObterDescricaoEnumerador(ByVal value As [Enum]) As String

        Dim fi As FieldInfo
        Dim attributes As ComponentModel.DescriptionAttribute()

        Try
            fi = value.GetType().GetField(value.ToString())
            If fi Is Nothing Then Return value.ToString()
            attributes = CType(fi.GetCustomAttributes(GetType(ComponentModel.DescriptionAttribute), False), ComponentModel.DescriptionAttribute())
            Return If(attributes.Length > 0, attributes(0).Description, value.ToString())

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Indica se o caminho está dentro do diretório, isto é, se começa pelo caminho do diretório seguido do separador
    ''' </summary>
    Public Shared Function EstaDentroDoDiretorio(ByVal caminho As String, ByVal diretorio As String) As Boolean
        Return caminho.StartsWith(diretorio.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar, StringComparison.Ordinal)
    End Function

End Class
End Namespace
