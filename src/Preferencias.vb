' Shows the stored settings from ServicoConfiguracao in the form's controls and writes them back
' after validation. On load, the CPF or CNPJ radio button is chosen from the stored number's
' length, which sets the input mask and then refills the number. Saving runs three checks in
' order: the mask is complete, the destination directory has permission, and the license request
' to the remote service succeeds. It stops with an error message at the first failure, before
' SalvarPreferencias is called. A chosen destination directory is rejected if it equals, contains
' or lies inside any monitored read directory.
Imports EnviadorXML.Util

Public Class Preferencias
    Private Sub Preferencias_Load(Byval sender As Object, Byval e As EventArgs) Handles Me.Load

        ExibirConfiguracoes()

        'focar no controle
        Me.ActiveControl = txtCpfCnpj
    End Sub

    Private Sub btnSalvarConfiguracoes_Click(Byval sender As Object, Byval e As EventArgs) Handles btnSalvarConfiguracoes.Click
        'salvar configurações
        SalvarConfiguracoes()
    End Sub

    Private Sub txtDiretorioDestino_Click(Byval sender As Object, Byval e As EventArgs) Handles txtDiretorioDestino.Click

        'seleccionar diretorio
        SelecionarDiretorio()

    End Sub

    Private Sub ckbNaoMoverArquivosEnviados_CheckedChanged(Byval sender As Object, Byval e As EventArgs) Handles ckbNaoMoverArquivosEnviados.CheckedChanged
        ' The box is disabled rather than cleared, so its path is kept and is still
        ' permission-checked and saved.
        txtDiretorioDestino.Enabled = Not ckbNaoMoverArquivosEnviados.Checked
    End Sub

    Private Sub ExibirConfiguracoes()

        txtDiretorioDestino.Text = ServicoConfiguracao._DiretorioArquivosEnviados

        ckbOcultarAoIniciar.Checked = ServicoConfiguracao._IniciarOculto

        nudIntervalo.Value = ServicoConfiguracao._TempoVerificacao

        ' This runs before the text is set. Checking a radio button changes the mask through the
        ' CheckedChanged handlers, and the next assignment then fills the number under the right
        ' mask even when no handler fired.
        SelectRdbCpfCnpj()

        txtCpfCnpj.Text = ServicoConfiguracao._CpfCnpj

        txtChaveUso.Text = ServicoConfiguracao._ChaveUso

        ckbNaoMoverArquivosEnviados.Checked = ServicoConfiguracao._NaoMoverArquivos

    End Sub

    Private Sub SalvarConfiguracoes()
        Try
            ' MaskFull is true only when every required digit position is filled, so a partly
            ' typed number is rejected before any network call.
            If Not txtCpfCnpj.MaskFull Then
                Dim msg As String = "O CPF/CNPJ digitado não foi digitado corretamente."
                ServicoMessageBox.MensagemErro(msg)
                Exit Sub
            End If

            ' This call sets PermissaoDiretorioDestino, which is read right after, so the two must
            ' stay in this order.
            ServicoConfiguracao.VerificarPermissaoDiretorio(txtDiretorioDestino.Text)
            If Not ServicoConfiguracao.PermissaoDiretorioDestino Then
                Dim msg As String = "O Enviador XML não tem permissão para trabalhar no diretório de destino selecionado." & vbCrLf & "Selecione outro diretório!"
                ServicoMessageBox.MensagemErro(msg)
                Exit Sub
            End If

            ' The license check comes last because it is the only step that contacts the remote
            ' service.
            If Not VerificarDadosUtilizador() Then Exit Sub

            With txtChaveUso
                ServicoConfiguracao.SalvarPreferencias(.Text, txtCpfCnpj.Text, nudIntervalo.Value, txtDiretorioDestino.Text, ckbOcultarAoIniciar.Checked, ckbNaoMoverArquivosEnviados.Checked)

                Dim msg As String = "Configurações salvas com sucesso..."
                ServicoMessageBox.MensagemSucesso(msg)

            End With

        Catch ex As Exception
            ' This catches failures from the permission check and the save.
            ' VerificarDadosUtilizador handles its own exceptions and returns False.
            Log.GravarEx(ex)

            Dim msg As String = "Não foi possível salvar as preferências..."
            Dim msgEx As String = ex.Message
            ServicoMessageBox.MensagemFalha(msg, msgEx)
        End Try

    End Sub

    Private Sub SelecionarDiretorio()
        Dim msgErro As String = Nothing
        Dim diretorioSelecionado As String

        If fdb1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The box is cleared first, so a rejected choice leaves it empty instead of keeping
            ' the previous path.
            txtDiretorioDestino.Text = String.Empty

            diretorioSelecionado = fdb1.SelectedPath
            msgErro = Nothing

            ' For each monitored directory, equality is tested first, then nesting in both
            ' directions. The first conflict shows a message and leaves the method with the box
            ' empty.
            For Each diretorioMonitorado As String In ServicoConfiguracao._DiretoriosLeitura
                If diretorioMonitorado.Equals(diretorioSelecionado) Then
                    msgErro = "O diretório " & diretorioSelecionado & " está configurado para ser monitorado."
                Else
                    If FuncoesBasicas.EstaDentroDoDiretorio(diretorioMonitorado, diretorioSelecionado) Then
                        msgErro = "O diretório " & diretorioSelecionado & " contém o diretório " & diretorioMonitorado & ", que já está sendo monitorado."
                    ElseIf FuncoesBasicas.EstaDentroDoDiretorio(diretorioSelecionado, diretorioMonitorado) Then
                        msgErro = "O diretório " & diretorioSelecionado & " está dentro do diretório " & diretorioMonitorado & ", que já está sendo monitorado."
                    End If
                End If

                If msgErro IsNot Nothing Then
                    msgErro &= vbCrLf & "Escolha um diretório que esteja em um caminho diferente dos diretórios monitorados!"
                    ServicoMessageBox.MensagemErro(msgErro)
                    Exit Sub
                End If
            Next

            ' This is reached only when no monitored directory conflicts, which includes an empty
            ' list.
            txtDiretorioDestino.Text = fdb1.SelectedPath
        End If
    End Sub

    Private Function VerificarDadosUtilizador()
        Dim svcEnvio As New ServicoEnvio
        Try
            ' Mask separators are stripped, so the request carries only the 11 or 14 digits. If
            ' the reply is not a RecebimentoDFePedidoRetorno, CType throws and the catch reports a
            ' failure.
            Dim pedido = svcEnvio.EnviarPedidoLicenca(Regex.NonDigit.Replace(txtCpfCnpj.Text, String.Empty), txtChaveUso.Text)
            Dim resposta = CType(pedido, RecebimentoDFePedidoRetorno)

            ' Any result other than Atendido shows the service's own description and blocks
            ' saving.
            If resposta.resultado <> RecebimentoDFePedidoResultado.Atendido Then
                With resposta
                    ServicoMessageBox.MensagemErro(.resultadoDesc)
                End With
                Return False
            End If
        Catch ex As Exception
            Dim msg As String = "Não foi possível verificar o CPF/CNPJ e a chave de uso."
            ServicoMessageBox.MensagemFalha(msg)

            Return False
        End Try

        Return True
    End Function

    Private Sub AjustarMascaraCpfCnpj()

        If rdbCpf.Checked Then
            ' Each 0 is a required digit: 11 for CPF, 14 for CNPJ.
            txtCpfCnpj.Mask = "000,000,000-00"
        Else
            txtCpfCnpj.Mask = "00,000,000/0000-00"
        End If

        AtualizarValorCpfCnpj()
    End Sub

    Private Sub rdbCpf_CheckedChanged(Byval sender As Object, Byval e As EventArgs) Handles rdbCpf.CheckedChanged
        If rdbCpf.Checked Then
            AjustarMascaraCpfCnpj()
        End If
    End Sub

    Private Sub rdbCnpj_CheckedChanged(Byval sender As Object, Byval e As EventArgs) Handles rdbCnpj.CheckedChanged
        If rdbCnpj.Checked Then
            AjustarMascaraCpfCnpj()
        End If
    End Sub

    Private Sub SelectRdbCpfCnpj()
        ' Exactly 11 characters selects CPF. Any other length, including empty, selects CNPJ.
        If ServicoConfiguracao._CpfCnpj.Length = 11 Then
            rdbCpf.Checked = True
        Else
            rdbCnpj.Checked = True
        End If
    End Sub

    Private Sub AtualizarValorCpfCnpj()

        ' Removing non-digits from the mask counts its placeholders: "000,000,000-00" gives 11 and
        ' "00,000,000/0000-00" gives 14. The stored number is copied only when its length matches,
        ' so a 14-digit value is not copied under the CPF mask.
        Dim apenasNumeros = Regex.NonDigit.Replace(txtCpfCnpj.Mask, String.Empty)
        If apenasNumeros.Length = ServicoConfiguracao._CpfCnpj.Length Then
            txtCpfCnpj.Text = ServicoConfiguracao._CpfCnpj
        End If

    End Sub

End Class
