Imports Microsoft.Win32

''' <summary>
''' Início e encerramento do programa, janela principal, ícone da bandeja e diretórios de leitura
''' </summary>
Public Class TestesJanelas

    Public Sub New()
        Preparar()
    End Sub

    ''' <summary>
    ''' Redirecting output requires UseShellExecute = False. Standard output is read to the end
    ''' before waiting, and the trimmed text is returned.
    ''' </summary>
    Private Function Xdotool(ByVal argumentos As String) As String
        Using processo = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim saida As String = processo.StandardOutput.ReadToEnd()
            processo.WaitForExit()
            Return saida.Trim
        End Using
    End Function

    ''' <summary>
    ''' Primeira janela com o título informado (vazio se não há nenhuma)
    ''' </summary>
    Private Function BuscarJanela(ByVal titulo As String) As String
        ' xdotool treats the name as a regex; "^" and "$" require an exact title. With no match
        ' the output is empty, Split yields one empty element, and First returns String.Empty.
        Return Xdotool("search --name ""^" & titulo & "$""").Split(CChar(vbLf)).First
    End Function

    Private Function EsperarJanela(ByVal titulo As String) As String
        ' Polls up to 300 times at 100 ms, about 30 seconds, before throwing.
        For tentativa As Integer = 1 To 300
            Dim janela As String = BuscarJanela(titulo)
            If janela <> String.Empty Then Return janela
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("Janela não exibida: " & titulo)
    End Function

    <Fact>
    Public Sub ProgramaIniciaMostraAsPendenciasEEncerraComCodigoZero()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EnviadorXML.exe")
        ' The day's event log is deleted first so the later checks only see lines from this run.
        Dim logEventos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log", "Evento", Now.ToString("yyyy-MM-dd") & ".txt")
        If File.Exists(logEventos) Then File.Delete(logEventos)

        ' Com uma bandeja do sistema na tela, o ícone da bandeja fica visível até o encerramento
        Dim bandeja = Process.Start(New ProcessStartInfo("trayer", "--edge top --align left --widthtype pixel --width 100 --height 32") With {.UseShellExecute = False})
        ' Gives the tray a moment to appear before the program starts.
        Threading.Thread.Sleep(1000)
        ' Runs the executable under mono, with the path quoted in case it contains spaces.
        Using programa = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Try
                EsperarJanela("AVISO")
                ' Fecha o aviso de pendências e clica em "Encerrar o programa", até o programa sair
                For tentativa As Integer = 1 To 20
                    Dim aviso As String = BuscarJanela("AVISO")
                    If aviso <> String.Empty Then
                        Xdotool("key --window " & aviso & " Return")
                    Else
                        Xdotool("mousemove --window " & EsperarJanela("Enviador XML") & " 320 50 click 1")
                    End If
                    If programa.WaitForExit(1500) Then Exit For
                Next
                Assert.True(programa.HasExited)
                Assert.Equal(0, programa.ExitCode)
            Finally
                ' Runs even when an assert fails, so neither the program nor the tray is left
                ' running.
                If Not programa.HasExited Then programa.Kill()
                bandeja.Kill()
            End Try
        End Using

        Dim texto As String = File.ReadAllText(logEventos)
        For Each linha In {"Iniciando aplicação...", "Versão 4 localizada...", "* É necessário configurar o CPF/CNPJ e a chave de uso.", "Encerrando a aplicação... Motivo: Saída voluntária."}
            Assert.Contains(linha, texto)
        Next
        ' The program is expected to have written its own executable path under the current user's
        ' Run key.
        Assert.Equal(exe, Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").GetValue("EnviadorXML"))
    End Sub

    <Fact>
    Public Sub BotoesDoServicoEIconeDaBandeja()
        Using tela As New Principal
            ComMensagens(Sub() tela.Show())
            ' Settings are changed after Show, so the start button reads these values. Both
            ' problems come back in one message joined by vbNewLine.
            ServicoConfiguracao._CpfCnpj = CnpjTeste
            ServicoConfiguracao._ChaveUso = "chave"
            ServicoConfiguracao._DiretoriosLeitura = New List(Of String)
            ServicoConfiguracao._NaoMoverArquivos = True

            Dim mensagens = ComMensagens(Sub() tela.btnIniciarServico.PerformClick())
            Assert.Equal({"AVISO: * O CPF/CNPJ e/ou a chave de uso configurados não são válidos." & vbNewLine &
                          "* É necessário configurar ao menos um diretório para leitura dos arquivos."}, mensagens)
            ' After the refusal the service stays stopped: start remains enabled and stop
            ' disabled.
            Assert.Equal("Serviço de envio parado", tela.lblStatusServico.Text)
            Assert.True(tela.btnIniciarServico.Enabled)
            Assert.False(tela.btnPararServico.Enabled)

            ' Calling the private stop routine while the service is already stopped gives an error
            ' instead of doing nothing.
            Assert.Equal({"ERRO: O serviço de envio já está parado."}, ComMensagens(Sub() InvocarPrivado(tela, "PararServicoEnvio")))

            ' Fechar pelo usuário só oculta a janela; o clique no ícone da bandeja a mostra de novo
            tela.Close()
            Assert.False(tela.Visible)
            Assert.False(tela.IsDisposed)
            ' The tray click handler is invoked by reflection with a left-button click.
            InvocarPrivado(tela, "nfi1_MouseClick", tela.nfi1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.True(tela.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DiretoriosDeLeituraAdicionaRemoveESalva()
        Dim monitorado As String = NovaPasta("monitorado")
        ' O outro fica ao lado do monitorado, num diretório cujo nome começa pelo dele
        Dim outro As String = Directory.CreateDirectory(Path.Combine(monitorado & "_irmao", "outro")).FullName
        Dim interno As String = Directory.CreateDirectory(Path.Combine(monitorado, "sub")).FullName
        ServicoConfiguracao._DiretoriosLeitura = New List(Of String) From {monitorado}

        Using tela As New Diretorios
            ComMensagens(Sub() tela.Show())
            ' Sets the folder dialog's path, clicks Add and confirms the dialog through its
            ' AcceptButton, returning the messages shown.
            Dim escolher = Function(caminho As String) As List(Of String)
                               tela.fbd1.SelectedPath = caminho
                               Return ComMensagens(Sub() tela.btnAdicionar.PerformClick(), outraJanela:=Sub(dialogo) dialogo.AcceptButton.PerformClick())
                           End Function

            Assert.Equal({"ERRO: O diretório " & monitorado & " já está configurado."}, escolher(monitorado))
            Assert.StartsWith("ERRO: O diretório " & interno & " está dentro do diretório", escolher(interno).Single)
            Assert.Empty(escolher(outro))
            Assert.Equal({monitorado, outro}, tela.dgvDiretorios.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))

            ' Remover pergunta antes; fechar com alterações não salvas também
            tela.dgvDiretorios.Rows(0).Selected = True
            ' Answering No to the confirmation leaves both rows.
            ComMensagens(Sub() tela.btnRemover.PerformClick(), DialogResult.No)
            Assert.Equal(2, tela.dgvDiretorios.RowCount)
            ' Answering No to the unsaved-changes prompt keeps the window open.
            ComMensagens(Sub() tela.Close(), DialogResult.No)
            Assert.True(tela.Visible)

            ' Saving copies the grid into ServicoConfiguracao._DiretoriosLeitura.
            Assert.Equal({"OK: Lista de diretórios atualizada com sucesso. Feche a janela para sair!"}, ComMensagens(Sub() tela.btnSalvar.PerformClick()))
            Assert.Equal({monitorado, outro}, ServicoConfiguracao._DiretoriosLeitura)

            tela.dgvDiretorios.Rows(0).Selected = True
            ComMensagens(Sub() tela.btnRemover.PerformClick(), DialogResult.Yes)
            tela.dgvDiretorios.Rows(0).Selected = True
            ComMensagens(Sub() tela.btnRemover.PerformClick(), DialogResult.Yes)
            ' With every row removed, saving is refused and the saved list stays as it was.
            Assert.Equal({"ERRO: É necessário haver ao menos um diretório configurado para leitura."}, ComMensagens(Sub() tela.btnSalvar.PerformClick()))
            Assert.Equal({monitorado, outro}, ServicoConfiguracao._DiretoriosLeitura)
        End Using
        ' Saving changed the persisted settings, so they are reset to defaults for later tests,
        ' and ApontarServico is applied again after the reset.
        Global.EnviadorXML.My.MySettings.Default.Reset()
        ApontarServico(PortaServico)
    End Sub

End Class
