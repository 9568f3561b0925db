' Implements the main window of a service that sends XML files. It lets the user start and stop
' that service, open the settings and directory dialogs, and search the history of processed
' files. On load it checks the .NET Framework, registers the executable to run at logon, loads
' preferences and tries a silent start of the service. The ServicoEnvioEmAndamento flag mirrors
' whether the service runs; every start or stop attempt ends by syncing the buttons and status
' label to it. Closing the window only hides it behind the tray icon. The application really exits
' through Sair.
Imports EnviadorXML.Util

Public Class Principal
    ''' <summary>
    ''' These values match the item indexes of cbbOrdenacao. Pesquisar sorts by file name for any
    ''' index other than 0 or 1.
    ''' </summary>
    Dim OrdenacaoDataHoraDecrescente As Integer = 0, OrdenacaoDataHoraCrescente As Integer = 1, OrdenacaoNomeArquivo As Integer = 2
    ''' <summary>
    ''' This is the form's only record of whether the service runs. It is set only after a start
    ''' that reports no pending configuration problems, and cleared only in PararServicoEnvio.
    ''' </summary>
    Private ServicoEnvioEmAndamento As Boolean
    Private ServicoEnvio As ServicoEnvio = New ServicoEnvio
    Private dbEnvio As DboEnvio = New DboEnvio


#Region "Eventos do formulário"

    Private Sub btnIniciarServico_Click(sender As System.Object, e As System.EventArgs) Handles btnIniciarServico.Click
        IniciarServicoEnvio()
    End Sub

    Private Sub btnPararServico_Click(sender As System.Object, e As System.EventArgs) Handles btnPararServico.Click
        PararServicoEnvio()
    End Sub

    Private Sub btnConfiguracoes_Click(sender As System.Object, e As System.EventArgs) Handles btnConfiguracoes.Click
        Preferencias.ShowDialog()
    End Sub

    Private Sub btnDiretorios_Click(sender As System.Object, e As System.EventArgs) Handles btnDiretorios.Click
        Diretorios.ShowDialog()
    End Sub

    Private Sub btnEncerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnEncerrar.Click
        OcultarNfi()
        Sair("Saída voluntária.")
    End Sub

    Private Sub nfi1_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles nfi1.MouseClick
        Me.Visible = True
        Me.CenterToScreen()
    End Sub

    Private Sub Principal_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user-initiated closes are cancelled, so the close button just hides the form.
        ' Closes for any other reason go ahead.
        Me.Visible = False
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Principal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The preference is read here, after Principal_Load has already loaded the configuration.
        If ServicoConfiguracao._IniciarOculto Then
            Me.Visible = False
        End If
    End Sub

    Private Sub btnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub dgvDocs_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDocs.CellClick
        ManipularClickDgv(e)
    End Sub

    Private Sub AppExit(sender As Object, e As System.EventArgs)
        Log.GravarMsg("Aplicação encerrada... " + e.ToString)
    End Sub

    Private Sub Principal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Logs the end of the process when the Application.ApplicationExit event fires.
        AddHandler Application.ApplicationExit, AddressOf AppExit

        Log.GravarMsg("Iniciando aplicação...")

        ' Turns off the WinForms check that throws when a control is touched from a thread other
        ' than the one that created it.
        Control.CheckForIllegalCrossThreadCalls = False


        ' The order matters. The framework check and the configuration load both call Sair on
        ' failure, so the service is never started without loaded preferences. The False argument
        ' suppresses the success message box at startup.
        VerificarVersaoDotNet()
        VerificarInicializacaoAutomatica()
        CarregarConfiguracoes()
        IniciarServicoEnvio(False)
        Me.CenterToScreen()

        InicializarOpcoesPesquisa()

    End Sub

    Private Sub OcultarNfi()
        Me.nfi1.Visible = False
    End Sub

    ''' <summary>
    ''' An omitted codigo becomes 0 (Nothing for Integer). Environment.Exit ends the process at once
    ''' without running the form's closing handlers.
    ''' </summary>
    Public Shared Sub Sair(ByRef motivo As String, Optional ByVal codigo As Integer = Nothing)
        Log.GravarMsg("Encerrando a aplicação... Motivo: " + motivo)
        Environment.Exit(codigo)
    End Sub

#End Region

#Region "Funções dos Threads"

    ''' <summary>
    ''' This is Public and drives the enabled state of both service buttons from the flag, so only
    ''' one of them is usable at a time.
    ''' </summary>
    Public Sub AtualizarControlesServico()
        If ServicoEnvioEmAndamento Then
            btnIniciarServico.Enabled = False
            btnPararServico.Enabled = True
            lblStatusServico.Text = "Serviço de envio em andamento"
        Else
            btnIniciarServico.Enabled = True
            btnPararServico.Enabled = False
            lblStatusServico.Text = "Serviço de envio parado"
        End If
    End Sub

    Private Sub IniciarServicoEnvio(Optional ByVal manual As Boolean = True)

        Log.GravarMsg("Tentativa de iniciar o serviço (" & If(manual, "manual", "auto") & ")...")

        If ServicoEnvioEmAndamento Then
            Log.GravarMsg("Ops! O serviço já estava iniciado.")
            ServicoMessageBox.MensagemErro("O serviço de envio já está iniciado.")
        Else
            Try
                ' An empty list means the service started. A non-empty list holds the
                ' configuration problems that blocked it.
                Dim pendencias As List(Of StatusConfiguracao) = Me.ServicoEnvio.IniciarServicoEnvio()
                If pendencias IsNot Nothing AndAlso pendencias.Count = 0 Then
                    ServicoEnvioEmAndamento = True
                    If manual Then
                        ServicoMessageBox.MensagemSucesso("O serviço de envio foi iniciado.")
                    End If
                    Log.GravarMsg("O serviço de envio foi iniciado corretamente.")
                Else
                    Log.GravarMsg("O serviço de envio não pode ser iniciado.")
                    MostrarAvisoPendenciasConfiguracao(pendencias)
                End If
            Catch ex As Exception
                ' If the start call throws, the flag stays False, so the controls below still show
                ' the service as stopped.
                ServicoMessageBox.MensagemFalha("Não foi possível iniciar o serviço.", ex.Message)
            End Try
        End If

        AtualizarControlesServico()
    End Sub

    Private Sub PararServicoEnvio()
        Log.GravarMsg("Tentativa de parada do serviço...")
        If Not ServicoEnvioEmAndamento Then
            Log.GravarMsg("O serviço de envio já está parado.")
            ServicoMessageBox.MensagemErro("O serviço de envio já está parado.")
        Else
            Me.ServicoEnvio.PararServicoEnvio()
            ServicoEnvioEmAndamento = False
            Log.GravarMsg("Serviço de envio parado com sucesso...")
            ServicoMessageBox.MensagemSucesso("O serviço de envio foi parado com sucesso.")
        End If
        AtualizarControlesServico()
    End Sub

#End Region

#Region "Rotinas para inicialização da aplicação"

    Private Sub VerificarInicializacaoAutomatica()
        Try
            ' Opens the current user's Run key for writing. A value stored there makes Windows
            ' launch the executable at logon.
            Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            Dim result As Object = rkApp.GetValue("EnviadorXML")

            ' The value is rewritten when it is missing or differs from the current executable
            ' path, for example after the program was moved.
            If IsNothing(result) OrElse result <> Application.ExecutablePath Then
                rkApp.SetValue("EnviadorXML", Application.ExecutablePath)
            End If

        Catch ex As Exception
            Log.GravarEx(ex, , "Não foi possível verificar o registro de início automático.")
            ServicoMessageBox.MensagemFalha("Não foi possível ao acessar o registro.", ex.Message, "O aplicativo continuará em execução.")
        End Try
    End Sub

    Private Sub CarregarConfiguracoes()
        Try
            ServicoConfiguracao.CarregarConfiguracoes()
        Catch ex As Exception
            ServicoMessageBox.MensagemFalha("Não foi possível carregar as preferências.", ex.Message)
            ' Preferences are required for everything that follows, so a failure here ends the
            ' process with exit code 1.
            Sair("Preferências não carregadas.", 1)
        End Try
    End Sub

    Private Sub MostrarAvisoPendenciasConfiguracao(ByRef pendencias As List(Of StatusConfiguracao))

        Dim listaPendenciasTxt As New List(Of String)

        ' Each recognised status adds one line to a single message box and also writes it to the
        ' log.
        If pendencias.Contains(StatusConfiguracao.DadosLicencaIncorretos) Then
            listaPendenciasTxt.Add("* É necessário configurar o CPF/CNPJ e a chave de uso.")
            Log.GravarMsg(listaPendenciasTxt.Last)
        End If

        If pendencias.Contains(StatusConfiguracao.FalhaVerificacaoLicenca) Then
            listaPendenciasTxt.Add("* Não foi possível verificar a licença de uso.")
            Log.GravarMsg(listaPendenciasTxt.Last)
        End If

        If pendencias.Contains(StatusConfiguracao.LicencaNaoValidada) Then
            listaPendenciasTxt.Add("* O CPF/CNPJ e/ou a chave de uso configurados não são válidos.")
            Log.GravarMsg(listaPendenciasTxt.Last)
        End If

        If pendencias.Contains(StatusConfiguracao.SemDiretorioLeituraConfigurado) Then
            listaPendenciasTxt.Add("* É necessário configurar ao menos um diretório para leitura dos arquivos.")
            Log.GravarMsg(listaPendenciasTxt.Last)
        End If

        ' A missing write permission on the destination directory is only reported when files are
        ' meant to be moved after sending.
        If Not ServicoConfiguracao._NaoMoverArquivos AndAlso pendencias.Contains(StatusConfiguracao.SemPermissaoDiretorioDestino) Then
            listaPendenciasTxt.Add("* Não há permissão para gravar no diretório de destino dos arquivos enviados.")
            Log.GravarMsg(listaPendenciasTxt.Last)
        End If

        MessageBox.Show(String.Join(vbNewLine, listaPendenciasTxt), "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Funções de pesquisa"

    Private Sub Pesquisar()

        ' Only the date parts are compared, so two pickers on the same day with different times
        ' pass this check.
        Dim data1 As Date = dtpData1Pesquisa.Value.Date, data2 As Date = dtpData2Pesquisa.Value.Date

        If data1 > data2 Then
            ServicoMessageBox.MensagemErro("A data inicial não pode ser maior que a data final.")
            Exit Sub
        End If

        Dim statusEnvio As Char

        ' Maps the status combo index to the filter character passed to DboEnvio.Pesquisar: index
        ' 0 gives "T", index 1 gives "S", and anything else gives "N".
        Select Case cbbSatusPesquisa.SelectedIndex
            Case 0 : statusEnvio = "T"c
            Case 1 : statusEnvio = "S"c
            Case Else : statusEnvio = "N"c
        End Select

        Try

            lblQuantidadeArquivos.Text = "Pesquisando..."
            ' Refresh repaints the label at once, so "Pesquisando..." is visible while the
            ' blocking query runs on the UI thread.
            lblQuantidadeArquivos.Refresh()

            Dim envios As List(Of Envio) = dbEnvio.Pesquisar(dtpData1Pesquisa.Value.Date, dtpData2Pesquisa.Value.Date, txtNomeArquivoPesquisa.Text, statusEnvio)

            If cbbOrdenacao.SelectedIndex = OrdenacaoDataHoraDecrescente Then
                ' The comparison has its arguments swapped (y before x), so the newest dataHora
                ' comes first.
                envios.Sort(Function(x, y) y.dataHora.CompareTo(x.dataHora))
            ElseIf cbbOrdenacao.SelectedIndex = OrdenacaoDataHoraCrescente Then
                envios.Sort(Function(x, y) x.dataHora.CompareTo(y.dataHora))
            Else
                envios.Sort(Function(x, y) x.NomeArquivo.CompareTo(y.NomeArquivo))
            End If

            PopularDgvHistoricoEnvio(envios)

            ' The count is read from the grid after it is filled, so it equals the number of
            ' records returned.
            If dgvDocs.RowCount = 0 Then
                lblQuantidadeArquivos.Text = "Nenhum arquivo localizado"
            ElseIf dgvDocs.RowCount = 1 Then
                lblQuantidadeArquivos.Text = "1 arquivo"
            Else
                lblQuantidadeArquivos.Text = dgvDocs.RowCount & " arquivos"
            End If


        Catch ex As Exception
            ServicoMessageBox.MensagemFalha("Não foi possível ao buscar o histórico dos arquivos enviados...", ex.Message)
        End Try

    End Sub

    Private Sub PopularDgvHistoricoEnvio(ByRef envios As List(Of Envio))

        ' The grid is cleared first, so each search replaces the previous results instead of
        ' adding to them.
        dgvDocs.Rows.Clear()

        For Each envioItem As Envio In envios
            With envioItem
                ' Columns are added in this order: id, file name, original path, new path, result
                ' description and timestamp. A positive resultado is described as a
                ' ProcessamentoXML value. Zero or a negative value is negated and described as a
                ' RecebimentoDFePedidoResultado, so -3 is shown as that enum's value 3.
                dgvDocs.Rows.Add(.id, IO.Path.GetFileName(.caminhoOriginal), .caminhoOriginal, .caminhoNovo, If(.resultado > 0, Util.FuncoesBasicas.ObterDescricaoEnumerador(CType(.resultado, ProcessamentoXML)), Util.FuncoesBasicas.ObterDescricaoEnumerador(CType(0 - .resultado, RecebimentoDFePedidoResultado))), .dataHora.ToString("dd/MM/yy HH:mm:ss"))
            End With
        Next

    End Sub

    Private Sub ManipularClickDgv(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        ' A RowIndex of -1 is a header click and is ignored. Only the column named mostrarDetalhes
        ' opens the details window.
        If e.RowIndex >= 0 AndAlso dgvDocs.Columns(e.ColumnIndex).Name = "mostrarDetalhes" Then
            Dim arquivoOriginal As String = dgvDocs.Rows(e.RowIndex).Cells("caminhoOriginal").Value.ToString
            Dim novoCaminho As String = dgvDocs.Rows(e.RowIndex).Cells("novoCaminho").Value.ToString

            Detalhes.MostrarDetalhes(arquivoOriginal, novoCaminho)
        End If

    End Sub

#End Region

#Region "Rotinas de carregamento das preferências"

    Private Sub VerificarVersaoDotNet()


        Log.GravarMsg("Verificando .NET...")

        Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine

        ' Looks for any installed framework key whose name starts with "v4", such as "v4" or
        ' "v4.0". The first match ends the check successfully.
        Dim framework As Microsoft.Win32.RegistryKey = rk.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")

        Dim subKeys() As String = framework.GetSubKeyNames()

        For x = 0 To subKeys.Count - 1

            If subKeys(x).StartsWith("v4") Then
                Log.GravarMsg("Versão 4 localizada...")
                Exit Sub
            End If

        Next

        Log.GravarMsg("Versão 4 não localizada...")

        ServicoMessageBox.MensagemErro("Não foi possível encontrar uma versão adequada do .NET Framework em seu sistema.")

        ' If no v4 key is found, the user sees an error and the process exits with code 1 before
        ' the rest of the load runs.
        Sair("Versão do .NET não localizada.", 1)

    End Sub

    Private Sub InicializarOpcoesPesquisa()
        Log.GravarMsg("Inicializando opções de pesquisa...")
        ' Both dates are set to today, so a search run with the defaults covers only the current
        ' day, with status index 0 and newest first.
        dtpData1Pesquisa.Value = Now
        dtpData2Pesquisa.Value = Now
        cbbSatusPesquisa.SelectedIndex = 0
        cbbOrdenacao.SelectedIndex = 0
        txtNomeArquivoPesquisa.Clear()

        Me.ActiveControl = dtpData1Pesquisa
    End Sub

#End Region

End Class
