Imports System.IO
Imports System.Threading
Imports System.Xml
Imports EnviadorXML.wsRecebimentoDFe
Imports EnviadorXML.Util

Public Class ServicoEnvio

    ''' <summary>
    ''' Web service client used by every send; every request goes out through its ReceberPedido call
    ''' in EnviarPedidoWs.
    ''' </summary>
    Private Ws As New RecepcaoPedido
    ''' <summary>
    ''' Stores each Envio record, records where a file was moved, and answers the per-file lookup
    ''' used when files are not moved.
    ''' </summary>
    Private dboEnvio As New DboEnvio
    ''' <summary>
    ''' Incremented at the start of each reading pass; the new value becomes that pass's id in
    ''' threadsAndamento and appears in its log message. IniciarServicoEnvio resets it to zero.
    ''' </summary>
    Private ContLeitura As Integer
    ''' <summary>
    ''' Ids of reading passes that have started but not finished. A pass schedules the next round
    ''' only when this list is empty, and the list is also its own lock object.
    ''' </summary>
    Private threadsAndamento As New List(Of Integer)
    ''' <summary>
    ''' Holds ServicoEmExecucao or ServicoParado and is written under TravaStatusExecucao. The
    ''' reading loop checks it before each directory, so a stop takes effect only after the current
    ''' directory's files are done.
    ''' </summary>
    Private StatusExecucao As String = String.Empty
    Private ReadOnly TravaStatusExecucao As New Object
    Private Const ServicoEmExecucao As String = "S"
    Private Const ServicoParado As String = "N"

    ''' <summary>
    ''' Positive results that keep a file where it is. EnviarDocumento does not move files with
    ''' these results, and when moving is disabled, the reading loop sends a file again if its
    ''' stored result is in this set.
    ''' </summary>
    Private Shared resultadosNaoMover As ProcessamentoXML() = {
        ProcessamentoXML.FalhaSistema,
        ProcessamentoXML.FalhaTratamento,
        ProcessamentoXML.FaltaDocumento
    }

    ''' <summary>
    ''' True while the status equals ServicoEmExecucao, read under the same lock that
    ''' AtualizarStatusEnvio writes with.
    ''' </summary>
    Private ReadOnly Property IniciarLeitura
        Get
            SyncLock TravaStatusExecucao
                Return StatusExecucao.Equals(ServicoEmExecucao)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Only changes the status. A running pass stops at its next status check, and no new round is
    ''' scheduled after its idle wait.
    ''' </summary>
    Public Sub PararServicoEnvio()
        AtualizarStatusEnvio(ServicoParado)
    End Sub

    ''' <summary>
    ''' True while any pass has added its id and not yet removed it.
    ''' </summary>
    Private ReadOnly Property HaLeituraAndamento
        Get
            SyncLock threadsAndamento
                Return threadsAndamento.Count > 0
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Checked by the reading loop before each directory, and again before and after the idle wait
    ''' between rounds.
    ''' </summary>
    Private ReadOnly Property ServicoEnvioExecutando
        Get
            Return StatusExecucao.Equals(ServicoEmExecucao)
        End Get
    End Property

    Public Sub AtualizarStatusEnvio(ByVal status As String)
        SyncLock TravaStatusExecucao
            StatusExecucao = status
        End SyncLock
    End Sub

    Private Sub AdicionarLeituraLista(id As Integer)
        SyncLock threadsAndamento
            threadsAndamento.Add(id)
        End SyncLock
    End Sub

    Private Sub RemoverLeituraLista(id As Integer)
        SyncLock threadsAndamento
            threadsAndamento.Remove(id)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Builds a request without an xml payload, so EnviarPedidoWs sends only the key, app code,
    ''' version and CPF/CNPJ. The return type is not declared, so callers receive it as Object.
    ''' </summary>
    Public Function EnviarPedidoLicenca(cpfCnpj As String, chave As String)
        Dim pedido As RecebimentoDFePedido
        pedido = New RecebimentoDFePedido

        With pedido
            .chave = chave
            .codigoApp = AppDesktop.EnviadorXml
            .cpfCnpj = cpfCnpj
            .versao = "2.0"
        End With

        Return EnviarPedidoWs(pedido)
    End Function

#Region "ENVIO XML"
    ''' <summary>
    ''' Serialises the request into a pedido element, sends it and maps the reply into a
    ''' RecebimentoDFePedidoRetorno. Each stage has its own catch that logs and sets a separate
    ''' code: FalhaGeracao while building, FalhaEnvioRecebimento while calling, and
    ''' FalhaLeituraRetorno while parsing. Callers therefore tell failures apart by resultado
    ''' instead of by exceptions.
    ''' </summary>
    Public Function EnviarPedidoWs(ByVal pedido As RecebimentoDFePedido) As RecebimentoDFePedidoRetorno
        Dim Doc As New XmlDocument
        Dim XmlElemRoot, XmlElemNo As XmlNode
        Dim RecebimentoPedidoRetorno As New RecebimentoDFePedidoRetorno

        Try
            '--------------------------------------------------------------------
            'Gerar xml de envio
            '--------------------------------------------------------------------
            Doc.AppendChild(Doc.CreateNode(XmlNodeType.Element, "pedido", Nothing))

            With pedido
                XmlElemNo = Doc.CreateNode(XmlNodeType.Element, "chave", Nothing)
                XmlElemNo.InnerText = .chave
                Doc.DocumentElement.AppendChild(XmlElemNo)

                XmlElemNo = Doc.CreateNode(XmlNodeType.Element, "codApp", Nothing)
                ' codApp and versao are written from fixed values, not from the request's
                ' codigoApp and versao fields.
                XmlElemNo.InnerText = AppDesktop.EnviadorXml
                Doc.DocumentElement.AppendChild(XmlElemNo)

                XmlElemNo = Doc.CreateNode(XmlNodeType.Element, "versao", Nothing)
                XmlElemNo.InnerText = "2.0"
                Doc.DocumentElement.AppendChild(XmlElemNo)

                XmlElemNo = Doc.CreateNode(XmlNodeType.Element, "cpfCnpj", Nothing)
                XmlElemNo.InnerText = .cpfCnpj
                Doc.DocumentElement.AppendChild(XmlElemNo)

                ' Only document sends set xml, so license requests omit the element.
                If (.xml IsNot Nothing) Then
                    XmlElemNo = Doc.CreateNode(XmlNodeType.Element, "xml", Nothing)
                    XmlElemNo.InnerText = .xml
                    Doc.DocumentElement.AppendChild(XmlElemNo)
                End If

            End With

            '--------------------------------------------------------------------
            'Enviar xml para CapturaPedido
            '--------------------------------------------------------------------
            Try
                XmlElemRoot = Ws.ReceberPedido(Doc.DocumentElement)

                '--------------------------------------------------------------------
                'Ler retorno
                '--------------------------------------------------------------------
                Try
                    With RecebimentoPedidoRetorno
                        ' resultado and resultadoDesc are required. If either element is missing,
                        ' InnerText is read from Nothing and throws, and the catch below turns
                        ' that into FalhaLeituraRetorno. A non-numeric resultado fails the same
                        ' way through CInt.
                        .resultado = CInt(XmlElemRoot("resultado").InnerText)
                        .resultadoDesc = XmlElemRoot("resultadoDesc").InnerText

                        ' processamentoDFe is optional. When it is absent,
                        ' resultadoProcessamentoDFe keeps its default value.
                        If (XmlElemRoot("processamentoDFe") IsNot Nothing) Then
                            .resultadoProcessamentoDFe = CInt(XmlElemRoot("processamentoDFe").InnerText)
                            .resultadoProcessamentoDFeDesc = XmlElemRoot("processamentoDFeDesc").InnerText
                        End If
                    End With
                Catch ex As Exception
                    Util.Log.GravarEx(ex, Nothing, "Não foi possível ler os dados de retorno do pedido.")
                    RecebimentoPedidoRetorno.resultado = RecebimentoDFePedidoResultado.FalhaLeituraRetorno
                    RecebimentoPedidoRetorno.resultadoDesc = "Não foi possível ler os dados de retorno do pedido."
                End Try
            Catch ex As Exception
                Util.Log.GravarEx(ex, Nothing, "Não foi possível enviar/receber o pedido.")
                RecebimentoPedidoRetorno.resultado = RecebimentoDFePedidoResultado.FalhaEnvioRecebimento
                RecebimentoPedidoRetorno.resultadoDesc = "Não foi possível enviar/receber o pedido."
            End Try
        Catch ex As Exception
            Util.Log.GravarEx(ex, Nothing, "Não foi possível gerar o pedido.")
            RecebimentoPedidoRetorno.resultado = RecebimentoDFePedidoResultado.FalhaGeracao
            RecebimentoPedidoRetorno.resultadoDesc = "Não foi possível gerar o pedido."
        End Try

        Return RecebimentoPedidoRetorno
    End Function

    ''' <summary>
    ''' Loads one XML file, sends it with the configured key and CPF/CNPJ, records the attempt, and
    ''' moves the file into a result folder when that is allowed. The sign of envio.resultado
    ''' carries the outcome: a positive value is the service's processing result, and a negative
    ''' value is a request-level code with its sign flipped.
    ''' </summary>
    Public Function EnviarDocumento(ByRef caminho As String) As Envio
        Dim RecebimentoRetorno As RecebimentoDFePedidoRetorno
        Dim Doc As New XmlDocument
        Dim envio As New Envio

        With envio
            .caminhoOriginal = caminho
            .dataHora = Now
        End With

        Try
            ' With no resolver, Load does not fetch external DTDs or entities referenced by the
            ' file.
            Doc.XmlResolver = Nothing
            Doc.Load(caminho)

            '------------------------------------------------------------------------------------------
            'Fazer processo de envio normal
            '------------------------------------------------------------------------------------------
            Dim xmlPedido As New RecebimentoDFePedido

            With xmlPedido
                .chave = ServicoConfiguracao._ChaveUso
                .cpfCnpj = ServicoConfiguracao._CpfCnpj
                .xml = Doc.OuterXml
            End With

            '------------------------------------------------------------------------------------------
            'Enviar requisição ao web service e processar retorno
            '------------------------------------------------------------------------------------------
            RecebimentoRetorno = EnviarPedidoWs(xmlPedido)

            ' If the request is Atendido, the DFe processing code is stored as is. If the call
            ' itself failed, the value becomes -FalhaEnvioRecebimento, which is the value the
            ' reading loop counts as a connection failure.
            envio.resultado = If(RecebimentoRetorno.resultado = RecebimentoDFePedidoResultado.Atendido, RecebimentoRetorno.resultadoProcessamentoDFe, -RecebimentoRetorno.resultado)

        Catch ex1 As XmlException
            ' Malformed XML is classified as FalhaEstruturaDocumento instead of a negated request
            ' code. This catch must come before the general one, which would otherwise take it.
            envio.resultado = ProcessamentoXML.FalhaEstruturaDocumento
        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Não foi possível carregar o arquivo. Motivo: " & ex.Message)
            envio.resultado = -RecebimentoDFePedidoResultado.FalhaGeracao
        End Try

        ' A failed database write is only logged. The move step below still runs, and envio is
        ' still returned.
        Try
            dboEnvio.CriarRegistro(envio)
        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Não foi possível gravar o registro de envio. Motivo: " & ex.Message)
        End Try

        Try
            ' Moves the file only when moving is enabled and the result is positive and not in
            ' resultadosNaoMover. Negative request failures leave the file in place, so the next
            ' round reads it again.
            If (Not ServicoConfiguracao._NaoMoverArquivos AndAlso envio.resultado > 0 AndAlso Not resultadosNaoMover.Contains(CType(envio.resultado, ProcessamentoXML))) Then
                envio.caminhoNovo = MoverArquivoEnviado(caminho, CType(envio.resultado, ProcessamentoXML))
                dboEnvio.AtualizarRegistroArquivoMovido(envio.id, envio.caminhoNovo)
            End If
        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Não foi possível gravar o registro de arquivo movido. Motivo: " & ex.Message)
        End Try

        Return envio
    End Function

    Private Function MoverArquivoEnviado(ByRef caminho As String, res As ProcessamentoXML) As String
        ' The folder name is yyMMdd, an underscore and the result's numeric value, so each day
        ' gets one subfolder per result.
        Dim dir As String = Path.Combine(ServicoConfiguracao._DiretorioArquivosEnviados, Now.ToString("yyMMdd") & "_" & res)
        If (Not Directory.Exists(dir)) Then
            Directory.CreateDirectory(dir)
        End If

        dir = Path.Combine(dir, Path.GetFileName(caminho))
        ' File.Move throws if a file with that name already exists in the folder. The caller logs
        ' the error and the file stays where it was.
        File.Move(caminho, dir)

        Return dir
    End Function

#End Region

#Region "SERVIÇO DE ENVIO"
    Private Sub IniciarEnvio()
        ' Each round runs on its own thread, so the caller is not blocked.
        Dim LeituraDiretorio As Thread = New Thread(AddressOf LeituraDiretorioEnvio)
        LeituraDiretorio.Start()
    End Sub

    ''' <summary>
    ''' Starts a round only when the configuration check returns no problems. Otherwise it returns
    ''' the problems and leaves the status unchanged. Exceptions are logged and rethrown.
    ''' </summary>
    Public Function IniciarServicoEnvio() As List(Of StatusConfiguracao)
        Dim lista As List(Of StatusConfiguracao)

        Try
            lista = ServicoConfiguracao.VerificarConfiguracoesPrincipais

            If (lista.Count = 0) Then
                AtualizarStatusEnvio(ServicoEmExecucao)
                ContLeitura = 0
                IniciarEnvio()
            End If

        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Não foi possível iniciar o serviço de envio. Motivo: " & ex.Message)
            Throw ex
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' One round walks every configured directory and its subdirectories and sends each .xml file
    ''' found. At the end it waits the configured interval and starts the next round on a new
    ''' thread, but only if the service is still running and no other pass is active.
    ''' </summary>
    Private Sub LeituraDiretorioEnvio()
        Dim caminhoArquivos() As String
        Dim dir As String
        Dim dirs As List(Of String)
        Dim envio As Envio
        Dim idThread As Integer
        Dim resultadoVerificacao As ProcessamentoXML

        ContLeitura += 1

        idThread = ContLeitura
        AdicionarLeituraLista(idThread)
        Dim cont As Integer = 0

        ' GetRange copies the configured list, so the queue can grow with subdirectories without
        ' changing the configuration.
        dirs = ServicoConfiguracao._DiretoriosLeitura.GetRange(0, ServicoConfiguracao._DiretoriosLeitura.Count)
        Log.GravarMsg("Serviço de envio em andamento (leitura " & ContLeitura & ")...")

        While dirs.Count > 0 AndAlso ServicoEnvioExecutando
            dir = dirs.Item(0)
            Log.GravarMsg("Verificando o diretório " & dir & "...")

            If (Directory.Exists(dir)) Then
                ' Subdirectories go to the end of the queue, so the tree is covered breadth-first:
                ' configured A and B come first, then A's children, then B's children.
                dirs.AddRange(Directory.GetDirectories(dir))
                caminhoArquivos = Directory.GetFiles(dir, "*.xml")
                Log.GravarMsg(caminhoArquivos.Count & " arquivos encontrados...")

                For Each arquivo As String In caminhoArquivos
                    Try
                        ' When moving is disabled, files stay in place, so the stored result
                        ' decides whether to skip a file. A positive result outside
                        ' resultadosNaoMover is skipped; a negative result or one in that set is
                        ' sent again.
                        If (ServicoConfiguracao._NaoMoverArquivos) Then
                            resultadoVerificacao = dboEnvio.VerificarEnvio(arquivo)
                            If (resultadoVerificacao > 0 AndAlso Not resultadosNaoMover.Contains(resultadoVerificacao)) Then
                                Continue For
                            End If
                        End If

                        envio = EnviarDocumento(arquivo)

                        'Operação falha (de envio) por falta de conexão com a internet
                        If (envio.resultado = -RecebimentoDFePedidoResultado.FalhaEnvioRecebimento) Then
                            ' cont counts every connection failure in the round, not only
                            ' consecutive ones. Each failure waits 10 seconds, and the 50th one
                            ' ends the round through Exit_.
                            cont += 1
                            If (cont = 50) Then
                                Log.GravarMsg("Não foi possível conectar ao Web Service após 50 tentativas. O serviço será parado temporariamente.")
                                GoTo Exit_
                            End If

                            Thread.Sleep(10000)
                        End If

                    Catch ex As Exception
                        Log.GravarEx(ex, Nothing, "Falha no processo de envio (arquivo: " & arquivo & ")")
                    End Try
                Next
            Else
                Log.GravarMsg("O diretório " & dir & " não existe.")
            End If

            dirs.RemoveAt(0)
        End While

Exit_:
        ' The pass removes its own id before the check below, so its own entry cannot block the
        ' next round.
        RemoverLeituraLista(idThread)

        ' The same condition is checked again after the sleep, because PararServicoEnvio or
        ' another pass may have changed it during the wait.
        If (ServicoEnvioExecutando AndAlso Not HaLeituraAndamento) Then
            Log.GravarMsg("Rodada de envio finalizada... O serviço ficará inativo por " & ServicoConfiguracao._TempoVerificacao & " minutos.")
            Thread.Sleep(ServicoConfiguracao._TempoVerificacaoMs)

            If (ServicoEnvioExecutando AndAlso Not HaLeituraAndamento) Then
                Log.GravarMsg("Tempo de espera atingido... Uma nova rodada de envio será iniciada.")
                ' The new thread only runs IniciarEnvio, which starts the reading thread itself,
                ' so both this thread and the finishing pass can end.
                Dim threadEnvio As New Thread(AddressOf IniciarEnvio)
                threadEnvio.Start()

            Else
                Log.GravarMsg("O serviço de envio está parado...")
            End If
        Else
            Log.GravarMsg("Rodada de envio finalizada... O serviço de envio foi parado.")
        End If
    End Sub
#End Region

End Class
