Imports System.Net.Sockets
Imports System.Reflection
Imports EnviadorXML.Util

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Prepara o ambiente dos testes: logs e histórico em uma pasta temporária e o substituto do web
''' service em execução nesta máquina
''' </summary>
Public Module Ambiente

    Public Const PortaServico As Integer = 9997
    Public Const CnpjTeste As String = "12345678000195"

    Public ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "EnviadorXMLTestes")
    Private servico As Process

    ''' <summary>
    ''' Executado uma vez por processo de teste
    ''' </summary>
    Public Sub Preparar()
        If servico IsNot Nothing Then Exit Sub

        If Directory.Exists(Pasta) Then Directory.Delete(Pasta, True)
        Directory.CreateDirectory(Pasta)
        Log.DiretorioLogEvento = Path.Combine(Pasta, "Log", "Evento")
        Log.DiretorioLogFalha = Path.Combine(Pasta, "Log", "Falha")
        DboEnvio.ArquivoBanco = Path.Combine(Pasta, "HistoricoEnvios.db")
        ApontarServico(PortaServico)

        servico = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RecebimentoDFe.exe") & """ http://localhost:" & PortaServico & "/") With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() servico.Kill()

        For tentativa As Integer = 1 To 100
            Try
                Using cliente As New TcpClient("localhost", PortaServico)
                    Exit Sub
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("O substituto do web service não iniciou.")
    End Sub

    ''' <summary>
    ''' Aponta o cliente do web service para a porta informada desta máquina
    ''' </summary>
    Public Sub ApontarServico(ByVal porta As Integer)
        Global.EnviadorXML.My.MySettings.Default("EnviadorXML_wsRecebimentoDFe_RecepcaoPedido") = "http://localhost:" & porta & "/RecebimentoDFe.asmx"
    End Sub

    ''' <summary>
    ''' Executa a ação e passa ao tratamento cada janela que ela abrir, uma vez a cada exibição
    ''' </summary>
    Public Sub ComJanelas(ByVal acao As Action, ByVal tratar As Action(Of Form))
        Dim abertas = Application.OpenForms.Cast(Of Form).ToList
        Dim tratadas As New HashSet(Of Form)
        Using relogio As New Timer With {.Interval = 50}
            AddHandler relogio.Tick,
                Sub()
                    For Each janela As Form In Application.OpenForms.Cast(Of Form).Except(abertas).ToList
                        If Not janela.Visible Then
                            tratadas.Remove(janela)
                        ElseIf tratadas.Add(janela) Then
                            tratar(janela)
                        End If
                    Next
                End Sub
            relogio.Start()
            acao()
        End Using
    End Sub

    ''' <summary>
    ''' Executa a ação fechando cada caixa de mensagem que ela abrir com a resposta informada, e
    ''' devolve o título e o texto de cada uma; as outras janelas vão para outraJanela
    ''' </summary>
    Public Function ComMensagens(ByVal acao As Action, Optional ByVal resposta As DialogResult = DialogResult.OK, Optional ByVal outraJanela As Action(Of Form) = Nothing) As List(Of String)
        Dim mensagens As New List(Of String)
        ComJanelas(acao,
            Sub(janela)
                If janela.GetType.Name = "MessageBoxForm" Then
                    Dim texto = janela.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(janela)
                    mensagens.Add(janela.Text & ": " & CStr(texto))
                    janela.DialogResult = resposta
                ElseIf outraJanela IsNot Nothing Then
                    outraJanela(janela)
                End If
            End Sub)
        Return mensagens
    End Function

    ''' <summary>
    ''' Pasta nova e vazia dentro da pasta dos testes
    ''' </summary>
    Public Function NovaPasta(ByVal nome As String) As String
        Dim caminho As String = Path.Combine(Pasta, nome & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(caminho)
        Return caminho
    End Function

    ''' <summary>
    ''' NF-e processada com a chave, o CNPJ do emitente e o ambiente informados
    ''' </summary>
    Public Function NFe(ByVal chave As String, ByVal cnpjEmitente As String, Optional ByVal tpAmb As Integer = 1) As String
        Return "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe" & chave & """><ide><tpAmb>" & tpAmb &
            "</tpAmb></ide><emit><CNPJ>" & cnpjEmitente & "</CNPJ></emit><dest><CNPJ>11222333000181</CNPJ></dest></infNFe></NFe></nfeProc>"
    End Function

    ''' <summary>
    ''' Texto gravado no log de eventos de hoje
    ''' </summary>
    Public Function LogEventos() As String
        Dim arquivo As String = Path.Combine(Log.DiretorioLogEvento, Now.ToString("yyyy-MM-dd") & ".txt")
        Return If(File.Exists(arquivo), File.ReadAllText(arquivo), String.Empty)
    End Function

    ''' <summary>
    ''' Invoca um método privado da instância
    ''' </summary>
    Public Function InvocarPrivado(ByVal objeto As Object, ByVal metodo As String, ParamArray argumentos As Object()) As Object
        Return objeto.GetType.GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objeto, argumentos)
    End Function

End Module
