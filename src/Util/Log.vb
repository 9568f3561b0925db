Imports System.IO

Namespace Util
Public Class Log

    ''' <summary>
    ''' Diretório para log de falhas
    ''' </summary>
    Public Shared DiretorioLogFalha As String = Globais.AppDir & "\Log\Falha"
    ''' <summary>
    ''' Diretório para log de eventos
    ''' </summary>
    Public Shared DiretorioLogEvento As String = Globais.AppDir & "\Log\Evento"
    Private Shared LockLogEvento As String = String.Empty
    Private Shared LockLogFalha As String = String.Empty

    ''' <summary>
    ''' Grava um evento no arquivo de log, criando-o se não existir
    ''' </summary>
    ''' <param name="msg">Mensagem a ser gravada</param>
    ''' <param name="nome">Nome do arquivo sem extensão (se vazio, é usada a data atual)</param>
    Public Shared Sub GravarMsg(ByVal msg As String, Optional ByVal nome As String = Nothing)
        'Chamada por vários threads
        Dim fs As StreamWriter = Nothing

        If (String.IsNullOrEmpty(nome)) Then
            nome = Now.ToString("yyyy-MM-dd")
        End If

        nome &= ".txt"

        If (Not Directory.Exists(DiretorioLogEvento)) Then
            Directory.CreateDirectory(DiretorioLogEvento)
        End If

        SyncLock LockLogEvento
            Try
                fs = New StreamWriter(Path.Combine(DiretorioLogEvento, nome), True)
                fs.WriteLine("Data e hora: " & Now.ToString("dd/MM/yyyy HH:mm:ss") & vbNewLine & msg & vbNewLine)
                fs.Close()
                fs.Dispose()
                fs = Nothing
            Finally
                If (fs IsNot Nothing) Then
                    Try
                        'Garantir que o arquivo esteja sempre liberado
                        fs.Close()
                        fs.Dispose()
                    Catch ex As Exception

                    End Try
                End If
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Grava um erro no arquivo de exceções, criando-o se não existir
    ''' </summary>
    ''' <param name="ex">Objeto contendo as exceções a gravar</param>
    Public Shared Sub GravarEx(ByRef ex As Exception, Optional ByVal nome As String = Nothing, Optional ByVal msgAdicional As String = Nothing)
        'Chamada por vários threads
        Dim fs As StreamWriter = Nothing
        Dim exRaiz As Exception
        Dim TextoGravacao As String

        exRaiz = ex

        If (nome = "") Then
            nome = Now.ToString("yyyy-MM-dd")
        End If

        nome &= ".txt"
        TextoGravacao = If(msgAdicional = "", "", msgAdicional & vbNewLine)

        While ex IsNot Nothing
            TextoGravacao &= ex.Message & vbNewLine & ex.ToString & vbNewLine
            ex = ex.InnerException
        End While

        ex = exRaiz

        If (Not Directory.Exists(DiretorioLogFalha)) Then
            Directory.CreateDirectory(DiretorioLogFalha)
        End If

        SyncLock LockLogFalha
            Try
                fs = New StreamWriter(Path.Combine(DiretorioLogFalha, nome), True)
                fs.WriteLine("Data e hora: " & Now.ToString("dd/MM/yyyy HH:mm:ss") & vbNewLine & TextoGravacao)
                fs.Close()
                fs.Dispose()
                fs = Nothing
            Finally
                If (fs IsNot Nothing) Then
                    Try
                        fs.Close()
                        fs.Dispose()
                    Catch ex2 As Exception

                    End Try
                End If
            End Try
        End SyncLock
    End Sub
End Class
End Namespace
