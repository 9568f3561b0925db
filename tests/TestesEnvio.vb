Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Rodada de envio do ServicoEnvio, iniciada depois da verificação da licença, com o substituto do
''' web service em execução
''' </summary>
Public Class TestesEnvio

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets its own folders.
    ''' </summary>
    Private ReadOnly leitura, subpasta, destino As String

    Public Sub New()
        Preparar()
        leitura = NovaPasta("leitura")
        ' A file in a subfolder checks that rounds also read subdirectories of the monitored
        ' folder.
        subpasta = Directory.CreateDirectory(Path.Combine(leitura, "sub")).FullName
        destino = NovaPasta("destino")
        ServicoConfiguracao._CpfCnpj = CnpjTeste
        ServicoConfiguracao._ChaveUso = "chave"
        ServicoConfiguracao._DiretoriosLeitura = New List(Of String) From {leitura}
        ServicoConfiguracao._DiretorioArquivosEnviados = destino
        ' Set directly because CarregarConfiguracoes is not called. 200 ms lets the tests that
        ' need two rounds finish quickly.
        ServicoConfiguracao._TempoVerificacaoMs = 200
    End Sub

    Private Function Ocorrencias(ByVal texto As String) As Integer
        ' Regex.Escape makes texts such as "parado..." match literally. Today's log file grows
        ' across tests, so callers compare counts rather than absolute values.
        Return Regex.Matches(LogEventos(), Regex.Escape(texto)).Count
    End Function

    ''' <summary>
    ''' Executa as rodadas de envio até a condição, para o serviço e espera o fim da rodada
    ''' </summary>
    Private Sub ExecutarRodadas(ByVal concluido As Func(Of Boolean))
        Dim servico As New ServicoEnvio
        ' Counted before starting, since earlier tests may already have logged stops today.
        Dim paradas As Integer = Ocorrencias("O serviço de envio está parado...")
        servico.AtualizarStatusEnvio("S")
        ' LeituraDiretorioEnvio is private and runs on its own thread because it keeps looping
        ' until the service is stopped.
        Dim rodada As New Thread(Sub() InvocarPrivado(servico, "LeituraDiretorioEnvio"))
        rodada.Start()

        ' A 60 s limit makes a stuck round fail the test instead of hanging it. The wait for the
        ' stop gets 5 more seconds.
        Dim limite As Date = Now.AddSeconds(60)
        While Not concluido() AndAlso Now < limite
            Thread.Sleep(100)
        End While
        servico.PararServicoEnvio()

        ' One more "parado" line marks the end of the round. Asserting exactly one more checks
        ' that the stop is logged once.
        While Ocorrencias("O serviço de envio está parado...") = paradas AndAlso Now < limite.AddSeconds(5)
            Thread.Sleep(100)
        End While
        Assert.True(concluido())
        Assert.Equal(paradas + 1, Ocorrencias("O serviço de envio está parado..."))
    End Sub

    <Fact>
    Public Sub RodadaEnviaRegistraEMoveOsArquivosPorResultado()
        ' A new key each run, because the service keeps stored keys in memory for the whole test
        ' process.
        Dim chave As String = Guid.NewGuid.ToString("N")
        File.WriteAllText(Path.Combine(leitura, "autorizada.xml"), NFe(chave, CnpjTeste))
        File.WriteAllText(Path.Combine(leitura, "outra_empresa.xml"), NFe(chave & "2", "99888777000166"))
        File.WriteAllText(Path.Combine(leitura, "invalido.xml"), "isto não é um XML")
        ' This has the same key as autorizada.xml, and the test expects it to be the duplicate, so
        ' the top folder is sent before the subfolder.
        File.WriteAllText(Path.Combine(subpasta, "repetida.xml"), NFe(chave, CnpjTeste))
        ' tpAmb 2 gives AmbienteHomologacao in the service.
        File.WriteAllText(Path.Combine(subpasta, "homologacao.xml"), NFe(chave & "3", CnpjTeste, 2))
        ServicoConfiguracao._NaoMoverArquivos = False

        ExecutarRodadas(Function() Directory.GetFiles(destino, "*.xml", SearchOption.AllDirectories).Length = 5)

        ' Each file goes to a folder named with the date as yyMMdd, then "_", then the result
        ' number. For example, repetida.xml ends up under yyMMdd_3, and 3 is Existencia according
        ' to the asserts below.
        Dim pastaDia As String = Path.Combine(destino, Now.ToString("yyMMdd") & "_")
        For Each esperado In {"1/autorizada", "3/repetida", "13/homologacao", "14/outra_empresa", "9/invalido"}
            Assert.True(File.Exists(pastaDia & esperado & ".xml"), esperado)
        Next
        Assert.Empty(Directory.GetFiles(leitura, "*.xml", SearchOption.AllDirectories))

        ' The history database is shared across tests, so the record is narrowed to this test's
        ' read folder.
        Dim registro As Envio = New DboEnvio().Pesquisar(Today, Today, "repetida", "T"c).Single(Function(e) e.caminhoOriginal.StartsWith(leitura))
        Assert.Equal(ProcessamentoXML.Existencia, CType(registro.resultado, ProcessamentoXML))
        Assert.Equal(pastaDia & "3/repetida.xml", registro.caminhoNovo)

        ' Sem conexão com o web service, o arquivo fica para a próxima rodada
        Dim semConexao As String = Path.Combine(leitura, "sem_conexao.xml")
        File.WriteAllText(semConexao, NFe(chave & "4", CnpjTeste))
        ApontarServico(1)
        Try
            ' A failed request is recorded as the negated RecebimentoDFePedidoResultado, following
            ' the convention of Envio.resultado.
            Assert.Equal(-RecebimentoDFePedidoResultado.FalhaEnvioRecebimento, New ServicoEnvio().EnviarDocumento(semConexao).resultado)
        Finally
            ApontarServico(PortaServico)
        End Try
        Assert.True(File.Exists(semConexao))
    End Sub

    <Fact>
    Public Sub NaoMoverDeixaOsArquivosENaoOsEnviaDeNovo()
        ' A unique name lets Pesquisar find only this test's record.
        Dim arquivo As String = Path.Combine(subpasta, "fica_" & Guid.NewGuid.ToString("N") & ".xml")
        File.WriteAllText(arquivo, NFe(Guid.NewGuid.ToString("N"), CnpjTeste))
        ServicoConfiguracao._NaoMoverArquivos = True
        Dim rodadas As Integer = Ocorrencias("Uma nova rodada de envio será iniciada.")

        ' Waiting for two round starts gives the file a second chance to be sent if the history
        ' check did not skip it.
        ExecutarRodadas(Function() Ocorrencias("Uma nova rodada de envio será iniciada.") >= rodadas + 2)

        Assert.True(File.Exists(arquivo))
        Assert.Empty(Directory.GetFileSystemEntries(destino))
        Dim envios = New DboEnvio().Pesquisar(Today, Today, Path.GetFileName(arquivo), "T"c)
        ' Single shows that the two rounds recorded only one send.
        Assert.Equal(ProcessamentoXML.Armazenado, CType(envios.Single.resultado, ProcessamentoXML))
    End Sub

End Class
