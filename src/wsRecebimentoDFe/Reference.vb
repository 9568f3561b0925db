' Client proxy for one SOAP operation, ReceberPedido, which sends an XmlNode request and returns
' an XmlNode reply, either blocking through Invoke or asynchronously through InvokeAsync with a
' completion event. The constructor reads the endpoint URL from application settings. Url and
' UseDefaultCredentials hide the base properties so the proxy can tell credentials it enabled on
' its own from credentials the caller set. Switching from a local endpoint to a remote one then
' drops only the automatic credentials. Async replies are wrapped in
' ReceberPedidoCompletedEventArgs, whose Result reports any failure before returning the reply.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsRecebimentoDFe
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RecepcaoPedidoSoap", [Namespace]:="http://dfe-storage.example/")>  _
    Public Class RecepcaoPedido
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created lazily on the first async call and reused for every later one.
        ''' </summary>
        Private ReceberPedidoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned on default credentials by itself for a local URL;
        ''' any assignment through the property makes it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.EnviadorXML.My.MySettings.Default.EnviadorXML_wsRecebimentoDFe_RecepcaoPedido
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the previous line, because the property setter there has just
                ' set this flag to true.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' This check reads MyBase.Url before the assignment below, so it compares the old
                ' URL with the new one. Credentials are cleared only when they were automatic and
                ' the move is from local to non-local; an explicit choice by the caller is kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that repeats the current value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ReceberPedidoCompleted As ReceberPedidoCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://dfe-storage.example/ReceberPedido", RequestNamespace:="http://dfe-storage.example/", ResponseNamespace:="http://dfe-storage.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReceberPedido(ByVal ped As System.Xml.XmlNode) As System.Xml.XmlNode
            ' With the wrapped, literal style the node is serialized as the single request
            ' parameter, and results(0) holds the returned node. A SOAP fault or transport failure
            ' comes out of Invoke as an exception.
            Dim results() As Object = Me.Invoke("ReceberPedido", New Object() {ped})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub ReceberPedidoAsync(ByVal ped As System.Xml.XmlNode)
            ' Passes Nothing as the user state, so the completion event cannot tell this call
            ' apart from other calls made the same way.
            Me.ReceberPedidoAsync(ped, Nothing)
        End Sub
        
        Public Overloads Sub ReceberPedidoAsync(ByVal ped As System.Xml.XmlNode, ByVal userState As Object)
            If (Me.ReceberPedidoOperationCompleted Is Nothing) Then
                Me.ReceberPedidoOperationCompleted = AddressOf Me.OnReceberPedidoOperationCompleted
            End If
            ' userState comes back unchanged in the event args and is the key that CancelAsync
            ' uses.
            Me.InvokeAsync("ReceberPedido", New Object() {ped}, Me.ReceberPedidoOperationCompleted, userState)
        End Sub
        
        Private Sub OnReceberPedidoOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completed call's results and any error are dropped
            ' without being reported.
            If (Not (Me.ReceberPedidoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReceberPedidoCompleted(Me, New ReceberPedidoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call that was started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Local means host localhost in any letter case, on port 1024 or higher. localhost:80 does
        ''' not count, and neither does 127.0.0.1. Nothing returns false, while a non-empty string
        ''' that is not a valid URI throws from the Uri constructor.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub ReceberPedidoCompletedEventHandler(ByVal sender As Object, ByVal e As ReceberPedidoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReceberPedidoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw result array from the base invoke; element 0 is the reply node.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' If the call failed this throws, wrapping Error; if it was cancelled it throws
                ' instead of returning. Check Error and Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
End Namespace
