''' <summary>
''' Serviço para chamada de mensagens
''' </summary>
Public Class ServicoMessageBox

    ''' <summary>
    ''' Mensagem de falha
    ''' </summary>
    ''' <param name="texto">Texto principal da mensagem</param>
    ''' <param name="motivo">Motivo da falha</param>
    ''' <param name="texto2">Texto secundário da mensagem</param>
    Public Shared Sub MensagemFalha(ByRef texto As String, Optional ByRef motivo As String = Nothing, Optional ByVal texto2 As String = Nothing)
        Dim msg As String = texto

        If (Not String.IsNullOrEmpty(motivo)) Then
            msg &= vbNewLine & "Motivo: " & motivo
        End If
        If (Not String.IsNullOrEmpty(texto2)) Then
            msg &= vbNewLine & texto2
        End If

        MessageBox.Show(msg, "FALHA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Mensagem de erro
    ''' </summary>
    Public Shared Sub MensagemErro(ByRef texto As String)
        MessageBox.Show(texto, "ERRO", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Mensagem de sucesso
    ''' </summary>
    Public Shared Sub MensagemSucesso(ByRef texto As String)
        MessageBox.Show(texto, "OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Mensagem de pergunta
    ''' </summary>
    Public Shared Function MensagemQuestion(ByRef texto As String) As Boolean
        Return MessageBox.Show(texto, "AVISO", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

End Class
