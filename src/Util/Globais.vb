Imports System.IO

Namespace Util
Public Class Globais

    ''' <summary>
    ''' Diretório do aplicativo
    ''' </summary>
    Public Shared AppDir As String = Path.GetDirectoryName(Application.ExecutablePath)

    ''' <summary>
    ''' Versão do aplicativo
    ''' </summary>
    Public Const versao As String = "2.0"

    ''' <summary>
    ''' Código do aplicativo. Varia de acordo com as enumerações de AppDesktop presentes nas DLLs de recursos
    ''' </summary>
    Public Const codigoApp As Integer = 2

End Class
End Namespace
