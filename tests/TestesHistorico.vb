''' <summary>
''' Histórico de envios (DboEnvio), pesquisa e detalhes na janela principal
''' </summary>
Public Class TestesHistorico

    ''' <summary>
    ''' xUnit builds a new instance of the class for each Fact, so every test gets its own DboEnvio;
    ''' the records it writes still persist, which is why each test uses GUID-based names.
    ''' </summary>
    Private ReadOnly dbo As New DboEnvio

    Public Sub New()
        ' Called from the constructor, so it runs before every test in this class.
        Preparar()
    End Sub

    ''' <summary>
    ''' Builds an Envio with only the path, result and timestamp, then persists it. The same object
    ''' is returned, and the tests read its id afterwards, so CriarRegistro is expected to fill in
    ''' the id on the object it receives.
    ''' </summary>
    Private Function Registrar(ByVal caminho As String, ByVal resultado As Integer, ByVal dataHora As Date) As Envio
        Dim envio As New Envio With {.caminhoOriginal = caminho, .resultado = resultado, .dataHora = dataHora}
        dbo.CriarRegistro(envio)
        Return envio
    End Function

    <Fact>
    Public Sub EnvioGravadoMovidoEPesquisadoPorCadaFiltro()
        ' The "N" format gives 32 hex digits with no hyphens, so the name filter matches only the
        ' rows created by this run.
        Dim nome As String = "hist_" & Guid.NewGuid.ToString("N")
        Dim armazenado = Registrar("/leitura/" & nome & "_a.xml", ProcessamentoXML.Armazenado, Now)
        ' The result is stored negated; the "N" filter below finds this record and the "S" filter
        ' leaves it out.
        Dim recusado = Registrar("/leitura/" & nome & "_b.xml", -RecebimentoDFePedidoResultado.FalhaEnvioRecebimento, Now)
        ' Dated three days ago, so a Today..Today search skips it and only the wider range at the
        ' end of the test counts it, giving 3.
        Registrar("/leitura/" & nome & "_c.xml", ProcessamentoXML.Armazenado, Now.AddDays(-3))
        ' Only the stored record gets a destination path; the rejected one keeps an empty
        ' caminhoNovo.
        dbo.AtualizarRegistroArquivoMovido(armazenado.id, "/destino/" & nome & "_a.xml")

        ' Ids grow in insertion order.
        Assert.True(armazenado.id > 0 AndAlso recusado.id > armazenado.id)

        ' The upper-cased name still matches, so the name filter ignores case; "T" returns both
        ' statuses.
        Dim todos = dbo.Pesquisar(Today, Today, nome.ToUpper, "T"c)
        ' NomeArquivo holds only the file name without the "/leitura/" folder; the names are
        ' sorted because this assert does not check result order.
        Assert.Equal({nome & "_a.xml", nome & "_b.xml"}, todos.Select(Function(e) e.NomeArquivo).OrderBy(Function(n) n))
        Assert.Equal("/destino/" & nome & "_a.xml", todos.Single(Function(e) e.id = armazenado.id).caminhoNovo)
        ' A record that was never moved reports String.Empty, not Nothing.
        Assert.Equal(String.Empty, todos.Single(Function(e) e.id = recusado.id).caminhoNovo)

        Assert.Equal({armazenado.id}, dbo.Pesquisar(Today, Today, nome, "S"c).Select(Function(e) e.id))
        Assert.Equal({recusado.id}, dbo.Pesquisar(Today, Today, nome, "N"c).Select(Function(e) e.id))
        Assert.Equal(3, dbo.Pesquisar(Today.AddDays(-3), Today, nome, "T"c).Count)
        ' "_x" appears in none of the names, so nothing matches.
        Assert.Empty(dbo.Pesquisar(Today, Today, nome & "_x", "T"c))
    End Sub

    <Fact>
    Public Sub VerificarEnvioDevolveOResultadoDoUltimoEnvio()
        Dim caminho As String = "/leitura/verif_" & Guid.NewGuid.ToString("N") & ".xml"
        ' A path with no record yields 0.
        Assert.Equal(0, CInt(dbo.VerificarEnvio(caminho)))

        Registrar(caminho, -RecebimentoDFePedidoResultado.FalhaEnvioRecebimento, Now)
        ' The stored value is the negated FalhaEnvioRecebimento, pinned here to -92.
        Assert.Equal(-92, CInt(dbo.VerificarEnvio(caminho)))

        Registrar(caminho, ProcessamentoXML.Armazenado, Now)
        ' The newer record for the same path wins, so VerificarEnvio reflects the latest send.
        Assert.Equal(ProcessamentoXML.Armazenado, dbo.VerificarEnvio(caminho))
    End Sub

    <Fact>
    Public Sub ArquivoIlegivelGravaFalhaDeGeracao()
        Dim pasta As String = NovaPasta("ilegivel")
        ' The folder is new and the file is never created, so reading it must fail.
        Dim caminho As String = Path.Combine(pasta, "inexistente.xml")
        ServicoConfiguracao._NaoMoverArquivos = True

        Dim envio As Envio = New ServicoEnvio().EnviarDocumento(caminho)

        Assert.Equal(-RecebimentoDFePedidoResultado.FalhaGeracao, envio.resultado)
        ' The failure is both returned and persisted, as -91 (negated FalhaGeracao).
        Assert.Equal(-91, CInt(dbo.VerificarEnvio(caminho)))
    End Sub

    <Fact>
    Public Sub PesquisaNaJanelaPrincipalPreencheAGradeEAbreOsDetalhes()
        Dim nome As String = "tela_" & Guid.NewGuid.ToString("N")
        ' "_b" is five minutes older than "_a". The default ordering lists the newest first, and
        ' ordering index 1 reverses it.
        Dim antigo = Registrar("/leitura/" & nome & "_b.xml", ProcessamentoXML.Existencia, Now.AddMinutes(-5))
        Dim recente = Registrar("/leitura/" & nome & "_a.xml", ProcessamentoXML.Armazenado, Now)
        dbo.AtualizarRegistroArquivoMovido(recente.id, "/destino/" & nome & "_a.xml")

        Using tela As New Principal
            ComMensagens(Sub() tela.Show())
            tela.txtNomeArquivoPesquisa.Text = nome

            tela.btnPesquisar.PerformClick()
            ' The label switches between plural and singular, as the "1 arquivo" check further
            ' down shows.
            Assert.Equal("2 arquivos", tela.lblQuantidadeArquivos.Text)
            Assert.Equal({recente.id, antigo.id}, tela.dgvDocs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id").Value)))
            Assert.Equal("DF-e armazenado", tela.dgvDocs.Rows(0).Cells("descricaoStatusEnvio").Value)

            tela.cbbOrdenacao.SelectedIndex = 1
            tela.btnPesquisar.PerformClick()
            Assert.Equal(antigo.id, CInt(tela.dgvDocs.Rows(0).Cells("id").Value))

            ' Status index 2 keeps only the Existencia record. Index 1, used later, keeps the
            ' stored one and excludes it.
            tela.cbbSatusPesquisa.SelectedIndex = 2
            tela.btnPesquisar.PerformClick()
            Assert.Equal("1 arquivo", tela.lblQuantidadeArquivos.Text)
            Assert.Equal("DF-e existente", tela.dgvDocs.Rows(0).Cells("descricaoStatusEnvio").Value)

            ' Detalhes de um arquivo que não foi movido e de um que foi
            Dim caminhos As New List(Of String)
            ' The column is found by name rather than by a fixed index.
            Dim colunaDetalhes As Integer = tela.dgvDocs.Columns("mostrarDetalhes").Index
            ' Calls the private grid click handler by reflection on the details column of row 0.
            Dim clicarDetalhes = Sub() InvocarPrivado(tela, "ManipularClickDgv", New DataGridViewCellEventArgs(colunaDetalhes, 0))
            ' Records the original and new paths joined by "|" and closes the form, so ComJanelas
            ' can finish.
            Dim lerDetalhes = Sub(janela As Form)
                                  Dim detalhes = DirectCast(janela, Detalhes)
                                  caminhos.Add(detalhes.txtArquivoOriginal.Text & "|" & detalhes.txtNovoCaminho.Text)
                                  detalhes.Close()
                              End Sub
            ComJanelas(clicarDetalhes, lerDetalhes)
            tela.cbbSatusPesquisa.SelectedIndex = 1
            tela.btnPesquisar.PerformClick()
            ComJanelas(clicarDetalhes, lerDetalhes)
            ' The first entry comes from the unmoved record, so its new path is empty. The second
            ' has its destination.
            Assert.Equal({antigo.caminhoOriginal & "|", recente.caminhoOriginal & "|/destino/" & nome & "_a.xml"}, caminhos)

            ' A start date of tomorrow is later than the end date, so the search reports an error.
            tela.dtpData1Pesquisa.Value = Today.AddDays(1)
            Dim mensagens = ComMensagens(Sub() tela.btnPesquisar.PerformClick())
            Assert.Equal({"ERRO: A data inicial não pode ser maior que a data final."}, mensagens)
        End Using
    End Sub

End Class
