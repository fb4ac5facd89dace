' Client proxy that calls two SOAP operations on a remote ad service over HTTP, either waiting for
' the reply or asynchronously, and maps the reply into an ad record. The Service1 constructor
' reads the endpoint from application settings. It sends the current user's Windows credentials
' automatically only when that endpoint is a localhost address on a high port. Each asynchronous
' call goes through a reusable completion callback that wraps the raw invoke results in a typed
' event-args object. That object's Result property throws for an error or cancellation before
' handing back the value.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DalriZoAdServer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for HelloWorld async calls, created on first use and reused by every
        ''' later call.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created callback, used for GetDalrizoAdDetial async calls.
        ''' </summary>
        Private GetDalrizoAdDetialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials has been assigned through this class's property, or when
        ''' the constructor's endpoint is not local; while False, moving the Url off localhost turns
        ''' default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed Url setter rather than MyBase.Url, so the
            ' local-endpoint credential rule also applies to the configured address.
            Me.Url = Global.TortaLor.My.MySettings.Default.TortaLor_DalriZoAdServer_Service1
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Reset is needed because the UseDefaultCredentials setter on the previous line
                ' has just marked the flag True; False records that the credentials were turned on
                ' automatically, not by the caller.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential setting counts as already chosen, so
                ' later Url changes leave it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are withdrawn only when the current address is local, they
                ' were enabled automatically, and the new address is not local. Example: moving
                ' from localhost port 8080 to a remote host clears them; moving between two
                ' localhost ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment by a caller also marks the setting as
        ''' explicit, which stops the Url setter from overriding it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDalrizoAdDetialCompleted As GetDalrizoAdDetialCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' The operation takes no arguments, so a zero-length array is sent; the single return
            ' value comes back as element 0.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Starts the call without waiting; userState comes back in the completed event and
            ' identifies the call for CancelAsync.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden delegate field behind the HelloWorldCompleted
            ' event, so nothing is raised when no handler is attached.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and cancel state are copied, not thrown here; they surface only when the
                ' handler reads Result.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDalrizoAdDetial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDalrizoAdDetial(ByVal AdLanguage As String, ByVal DalriZoVersion As String, ByVal AdType As String, ByVal AdPriority As Integer) As TortaLor.DalriZoAdServer.StructAd
            ' Arguments follow the SOAP method's parameter order: language, version, type, then
            ' priority.
            Dim results() As Object = Me.Invoke("GetDalrizoAdDetial", New Object() {AdLanguage, DalriZoVersion, AdType, AdPriority})
            ' The XML serializer has already turned the response element into a StructAd before
            ' this cast.
            Return CType(results(0),TortaLor.DalriZoAdServer.StructAd)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDalrizoAdDetialAsync(ByVal AdLanguage As String, ByVal DalriZoVersion As String, ByVal AdType As String, ByVal AdPriority As Integer)
            Me.GetDalrizoAdDetialAsync(AdLanguage, DalriZoVersion, AdType, AdPriority, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDalrizoAdDetialAsync(ByVal AdLanguage As String, ByVal DalriZoVersion As String, ByVal AdType As String, ByVal AdPriority As Integer, ByVal userState As Object)
            If (Me.GetDalrizoAdDetialOperationCompleted Is Nothing) Then
                Me.GetDalrizoAdDetialOperationCompleted = AddressOf Me.OnGetDalrizoAdDetialOperationCompleted
            End If
            ' Same argument order as the waiting call; the shared callback raises
            ' GetDalrizoAdDetialCompleted when the reply arrives.
            Me.InvokeAsync("GetDalrizoAdDetial", New Object() {AdLanguage, DalriZoVersion, AdType, AdPriority}, Me.GetDalrizoAdDetialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDalrizoAdDetialOperationCompleted(ByVal arg As Object)
            ' Raised only when a handler is attached, as with HelloWorld.
            If (Not (Me.GetDalrizoAdDetialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDalrizoAdDetialCompleted(Me, New GetDalrizoAdDetialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call that was started with this same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a non-empty URL whose host is localhost, compared without case, on
        ''' port 1024 or above. Example: a localhost URL on port 8080 gives True, but the same host
        ''' on the default HTTP port 80 gives False. A malformed URL makes the Uri constructor
        ''' throw.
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StructAd
        
        ''' <summary>
        ''' Backing fields for the ad record; the XML serializer fills them through the public
        ''' setters when a response is read.
        ''' </summary>
        Private adIdField As Integer
        
        Private adTextField As String
        
        Private adImageUrlField As String
        
        Private adLinkField As String
        
        '''<remarks/>
        Public Property AdId() As Integer
            Get
                Return Me.adIdField
            End Get
            Set
                Me.adIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdText() As String
            Get
                Return Me.adTextField
            End Get
            Set
                Me.adTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdImageUrl() As String
            Get
                Return Me.adImageUrlField
            End Get
            Set
                Me.adImageUrlField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdLink() As String
            Get
                Return Me.adLinkField
            End Get
            Set
                Me.adLinkField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the invoke; element 0 holds the operation's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion callback, can
        ''' build these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so Result never returns a value from
                ' an unsuccessful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDalrizoAdDetialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As TortaLor.DalriZoAdServer.StructAd
            Get
                Me.RaiseExceptionIfNecessary
                ' On a failed or cancelled call the line above throws, so this cast runs only for
                ' a completed reply.
                Return CType(Me.results(0),TortaLor.DalriZoAdServer.StructAd)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetDalrizoAdDetialCompletedEventHandler(ByVal sender As Object, ByVal e As GetDalrizoAdDetialCompletedEventArgs)
    
End Namespace
