''' <summary>
''' Preferências, pendências para iniciar o serviço de envio e as janelas de configuração
''' </summary>
Public Class TestesConfiguracao

    Public Sub New()
        ' xUnit builds a new instance for each test, so this runs before every test, but Preparar
        ' returns at once after its first call in the process, so all tests share one service
        ' process, one temporary folder and one history database.
        Preparar()
    End Sub

    <Fact>
    Public Sub PreferenciasEDiretoriosGravadosVoltamAoCarregar()
        Dim destino As String = NovaPasta("destino")
        Dim leitura As String() = {NovaPasta("leituraA"), NovaPasta("leituraB")}

        Try
            ' The masked CNPJ has to come back as the bare digits of CnpjTeste, which shows that
            ' SalvarPreferencias strips the mask before saving. 15D is a Decimal, as a numeric box
            ' would give, and it narrows to the Integer parameter.
            ServicoConfiguracao.SalvarPreferencias("chave-teste", "12.345.678/0001-95", 15D, destino, True, True)
            ServicoConfiguracao.SalvarDiretorios(leitura.Select(Function(d) d))
            ' SalvarPreferencias and SalvarDiretorios already reload the fields, so they are
            ' blanked here to make the asserts prove that the values came back from the saved
            ' settings.
            ServicoConfiguracao._CpfCnpj = String.Empty
            ServicoConfiguracao._DiretoriosLeitura = New List(Of String)
            ' Reload re-reads the settings and can replace the address set by ApontarServico, so
            ' the address is set again before anything calls the service.
            Global.EnviadorXML.My.MySettings.Default.Reload()
            ApontarServico(PortaServico)
            ServicoConfiguracao.CarregarConfiguracoes()

            Assert.Equal(CnpjTeste, ServicoConfiguracao._CpfCnpj)
            Assert.Equal("chave-teste", ServicoConfiguracao._ChaveUso)
            Assert.Equal(15, ServicoConfiguracao._TempoVerificacao)
            ' 15 minutes times 60000 gives 900000 ms.
            Assert.Equal(15 * 60000, ServicoConfiguracao._TempoVerificacaoMs)
            Assert.Equal(destino, ServicoConfiguracao._DiretorioArquivosEnviados)
            Assert.True(ServicoConfiguracao._IniciarOculto)
            Assert.True(ServicoConfiguracao._NaoMoverArquivos)
            ' Compares items in order, so the saved list must keep the order of the folders.
            Assert.Equal(leitura, ServicoConfiguracao._DiretoriosLeitura)
        Finally
            ' Reset puts back the defaults, so later tests don't inherit IniciarOculto and
            ' NaoMoverArquivos as True. The address is then set again for the same reason as after
            ' Reload.
            Global.EnviadorXML.My.MySettings.Default.Reset()
            ApontarServico(PortaServico)
        End Try
    End Sub

    Private Function Pendencias() As String
        ' Each StatusConfiguracao value prints as its name, in the order
        ' VerificarConfiguracoesPrincipais adds them, so the asserts compare against fixed text.
        Return String.Join(", ", ServicoConfiguracao.VerificarConfiguracoesPrincipais())
    End Function

    <Fact>
    Public Sub PendenciasDeConfiguracao()
        ServicoConfiguracao._CpfCnpj = String.Empty
        ServicoConfiguracao._ChaveUso = "chave"
        ServicoConfiguracao._DiretoriosLeitura = New List(Of String)
        ServicoConfiguracao._DiretorioArquivosEnviados = Path.Combine(Pasta, "inexistente")
        ServicoConfiguracao._NaoMoverArquivos = False
        ' An empty CPF/CNPJ adds DadosLicencaIncorretos without calling the service. A missing
        ' destination makes VerificarPermissaoDiretorio leave PermissaoDiretorioDestino False.
        Assert.Equal("DadosLicencaIncorretos, SemDiretorioLeituraConfigurado, SemPermissaoDiretorioDestino", Pendencias())

        ' Não movendo os arquivos, o diretório de destino não é exigido
        ServicoConfiguracao._NaoMoverArquivos = True
        Assert.Equal("DadosLicencaIncorretos, SemDiretorioLeituraConfigurado", Pendencias())

        ' O substituto do web service recusa toda licença
        ServicoConfiguracao._CpfCnpj = CnpjTeste
        ServicoConfiguracao._DiretoriosLeitura = New List(Of String) From {NovaPasta("leitura")}
        ServicoConfiguracao._DiretorioArquivosEnviados = NovaPasta("destino")
        ServicoConfiguracao._NaoMoverArquivos = False
        ' The license request carries no xml field, so the service answers CpfCnpjNaoUsuario,
        ' which maps to LicencaNaoValidada. The other checks pass because there is a read folder
        ' and the destination is a new, writable folder.
        Assert.Equal("LicencaNaoValidada", Pendencias())

        Try
            ' Nothing listens on port 1. The assert expects this to come back as a result outside
            ' Atendido and the three refusal codes, which lands in Case Else.
            ApontarServico(1)
            Assert.Equal("FalhaVerificacaoLicenca", Pendencias())
        Finally
            ' Restoring in Finally keeps a failed assert from leaving later tests pointed at the
            ' dead port.
            ApontarServico(PortaServico)
        End Try
    End Sub

    <Fact>
    Public Sub JanelaDePreferenciasMostraEVerificaOsDados()
        ' Eleven digits, so the form is expected to choose CPF and fill its mask.
        ServicoConfiguracao._CpfCnpj = "12345678909"
        ServicoConfiguracao._ChaveUso = "chave-gravada"
        ServicoConfiguracao._TempoVerificacao = 30
        ServicoConfiguracao._DiretorioArquivosEnviados = NovaPasta("destino")
        ServicoConfiguracao._NaoMoverArquivos = False
        ' The saves in this test all fail, so the last assert can show that this stored key was
        ' never overwritten.
        Global.EnviadorXML.My.MySettings.Default.ChaveUso = "chave-gravada"

        Using tela As New Preferencias
            ' Wrapped so that any message box raised while loading is closed instead of blocking
            ' the test.
            ComMensagens(Sub() tela.Show())
            Assert.True(tela.rdbCpf.Checked)
            Assert.True(tela.txtCpfCnpj.MaskFull)
            Assert.Equal("chave-gravada", tela.txtChaveUso.Text)
            Assert.Equal(30D, tela.nudIntervalo.Value)
            Assert.Equal(ServicoConfiguracao._DiretorioArquivosEnviados, tela.txtDiretorioDestino.Text)

            tela.rdbCnpj.Checked = True
            tela.txtCpfCnpj.Text = "1234"
            tela.txtChaveUso.Text = "outra-chave"
            Dim salvar = Sub() tela.btnSalvarConfiguracoes.PerformClick()
            ' Each message is read as "title: text". Four digits can't fill the CNPJ mask, so
            ' saving stops here.
            Assert.Equal({"ERRO: O CPF/CNPJ digitado não foi digitado corretamente."}, ComMensagens(salvar))

            tela.txtCpfCnpj.Text = CnpjTeste
            tela.txtDiretorioDestino.Text = Path.Combine(Pasta, "inexistente")
            ' The CNPJ is now complete, so the next check, the destination folder, fails because
            ' the folder does not exist.
            Assert.StartsWith("ERRO: O Enviador XML não tem permissão", ComMensagens(salvar).Single)

            ' O destino pode ficar ao lado de um diretório monitorado cujo nome começa igual
            Dim monitorado As String = NovaPasta("monitorado")
            ServicoConfiguracao._DiretoriosLeitura = New List(Of String) From {monitorado}
            ' The preset path starts with the same text as the monitored folder but is not inside
            ' it.
            tela.fdb1.SelectedPath = Directory.CreateDirectory(Path.Combine(monitorado & "_irmao", "destino")).FullName
            ' No message box is expected, meaning the choice is accepted. The folder dialog is
            ' confirmed through its AcceptButton.
            Assert.Empty(ComMensagens(Sub() InvocarPrivado(tela, "SelecionarDiretorio"), outraJanela:=Sub(dialogo) dialogo.AcceptButton.PerformClick()))
            Assert.Equal(tela.fdb1.SelectedPath, tela.txtDiretorioDestino.Text)

            tela.txtDiretorioDestino.Text = ServicoConfiguracao._DiretorioArquivosEnviados
            ' With every local check passing, only the license refusal from the service remains.
            Assert.Equal({"ERRO: O CPF/CNPJ informado não é usuário do serviço."}, ComMensagens(salvar))
        End Using

        Assert.Equal("chave-gravada", Global.EnviadorXML.My.MySettings.Default.ChaveUso)
    End Sub

End Class
