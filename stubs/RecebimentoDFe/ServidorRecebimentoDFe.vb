' Substituto local do web service de recebimento de DF-e (RecebimentoDFe.asmx), que não pode ser
' acessado neste ambiente. Atende a operação SOAP ReceberPedido em http://localhost:9998/ e calcula
' cada resposta a partir do pedido; como servidor de licença, recusa todo pedido de licença.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports EnviadorXML
Imports EnviadorXML.Util

''' <summary>
''' Servidor HTTP que responde aos pedidos do Enviador XML
''' </summary>
Module ServidorRecebimentoDFe

    Private Const NamespaceServico As String = "http://dfe-storage.example/"

    ''' <summary>
    ''' Raízes de documentos aceitas (NF-e e CT-e)
    ''' </summary>
    Private ReadOnly RaizesDFe As String() = {"NFe", "nfeProc", "CTe", "cteProc"}

    ''' <summary>
    ''' Chaves de acesso dos documentos já armazenados
    ''' </summary>
    Private ReadOnly ChavesArmazenadas As New HashSet(Of String)

    Sub Main(ByVal args As String())
        Dim servidor As New HttpListener
        servidor.Prefixes.Add(If(args.Length > 0, args(0), "http://localhost:9998/"))
        servidor.Start()
        Console.WriteLine("Web service de recebimento de DF-e em " & String.Join(", ", servidor.Prefixes))

        While True
            Dim contexto As HttpListenerContext = servidor.GetContext()
            Try
                Atender(contexto)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                contexto.Response.StatusCode = 500
            End Try
            contexto.Response.Close()
        End While
    End Sub

    Private Sub Atender(ByVal contexto As HttpListenerContext)
        If contexto.Request.HttpMethod <> "POST" OrElse Not contexto.Request.Url.AbsolutePath.Equals("/RecebimentoDFe.asmx", StringComparison.OrdinalIgnoreCase) Then
            contexto.Response.StatusCode = 404
            Exit Sub
        End If

        Dim envelope As New XmlDocument
        Using leitor As New StreamReader(contexto.Request.InputStream, Encoding.UTF8)
            envelope.LoadXml(leitor.ReadToEnd())
        End Using

        Dim campos As New Dictionary(Of String, String)
        For Each nome As String In {"chave", "codApp", "versao", "cpfCnpj", "xml"}
            Dim no As XmlNode = envelope.SelectSingleNode("//*[local-name()='pedido']/*[local-name()='" & nome & "']")
            If no IsNot Nothing Then campos(nome) = no.InnerText
        Next

        Dim corpo As New StringBuilder
        Dim resultado As RecebimentoDFePedidoResultado = ValidarPedido(campos)
        AdicionarCampo(corpo, "resultado", resultado)

        If resultado = RecebimentoDFePedidoResultado.Atendido Then
            AdicionarCampo(corpo, "processamentoDFe", ProcessarDocumento(campos("xml"), campos("cpfCnpj")))
        End If

        Dim resposta As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<ReceberPedidoResponse xmlns=""" & NamespaceServico & """><ReceberPedidoResult><retorno>" & corpo.ToString &
            "</retorno></ReceberPedidoResult></ReceberPedidoResponse></soap:Body></soap:Envelope>")

        contexto.Response.ContentType = "text/xml; charset=utf-8"
        contexto.Response.OutputStream.Write(resposta, 0, resposta.Length)
    End Sub

    ''' <summary>
    ''' Acrescenta o código e a sua descrição (elemento nome & "Desc")
    ''' </summary>
    Private Sub AdicionarCampo(ByVal corpo As StringBuilder, ByVal nome As String, ByVal valor As [Enum])
        corpo.Append("<" & nome & ">" & Convert.ToInt32(valor) & "</" & nome & ">")
        corpo.Append("<" & nome & "Desc>" & Global.System.Security.SecurityElement.Escape(FuncoesBasicas.ObterDescricaoEnumerador(valor)) & "</" & nome & "Desc>")
    End Sub

    Private Function ValidarPedido(ByVal campos As Dictionary(Of String, String)) As RecebimentoDFePedidoResultado
        For Each nome As String In {"chave", "codApp", "versao", "cpfCnpj"}
            If Not campos.ContainsKey(nome) OrElse campos(nome).Trim = String.Empty Then
                Return RecebimentoDFePedidoResultado.IncompletoInvalido
            End If
        Next

        If Not Text.RegularExpressions.Regex.IsMatch(campos("cpfCnpj"), "^(\d{11}|\d{14})$") Then
            Return RecebimentoDFePedidoResultado.CpfCnpjInvalido
        End If

        ' Pedido de licença: este substituto nunca reconhece um usuário do serviço
        If Not campos.ContainsKey("xml") Then
            Return RecebimentoDFePedidoResultado.CpfCnpjNaoUsuario
        End If

        Return RecebimentoDFePedidoResultado.Atendido
    End Function

    Private Function ProcessarDocumento(ByVal xml As String, ByVal cpfCnpj As String) As ProcessamentoXML
        Dim documento As New XmlDocument
        Try
            documento.LoadXml(xml)
        Catch ex As XmlException
            Return ProcessamentoXML.FalhaEstruturaDocumento
        End Try

        If Not RaizesDFe.Contains(documento.DocumentElement.LocalName) Then
            Return ProcessamentoXML.Desconhecido
        End If

        Dim infDFe As XmlNode = documento.SelectSingleNode("//*[local-name()='infNFe' or local-name()='infCte'][@Id]")
        If infDFe Is Nothing Then
            Return ProcessamentoXML.Invalido
        End If

        Dim tpAmb As XmlNode = infDFe.SelectSingleNode("*[local-name()='ide']/*[local-name()='tpAmb']")
        If tpAmb IsNot Nothing AndAlso tpAmb.InnerText.Trim = "2" Then
            Return ProcessamentoXML.AmbienteHomologacao
        End If

        Dim participante As XmlNode = infDFe.SelectSingleNode("*[local-name()='emit' or local-name()='dest']/*[(local-name()='CNPJ' or local-name()='CPF') and normalize-space(.)='" & cpfCnpj & "']")
        If participante Is Nothing Then
            Return ProcessamentoXML.RemetenteNaoConstaNoDFe
        End If

        Dim chave As String = infDFe.Attributes("Id").Value
        SyncLock ChavesArmazenadas
            If Not ChavesArmazenadas.Add(chave) Then
                Return ProcessamentoXML.Existencia
            End If
        End SyncLock

        Return ProcessamentoXML.Armazenado
    End Function

End Module
