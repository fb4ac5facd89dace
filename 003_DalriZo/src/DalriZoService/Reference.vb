' Calls a remote GetVersionNumber SOAP operation either synchronously or through the event-based
' asynchronous pattern. The synchronous path returns the first result element cast to a string.
' The async path passes a lazily created callback to InvokeAsync. On completion, that callback
' wraps the results, error, cancellation flag and user state in GetVersionNumberCompletedEventArgs
' and raises GetVersionNumberCompleted. Handlers must be attached before calling
' GetVersionNumberAsync, because a completion that finds no handler is dropped.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DalriZoService
    
    ''' <summary>
    ''' SOAP client for the version service. The endpoint comes from the application settings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused afterwards, so every InvokeAsync receives the
        ''' same delegate.
        ''' </summary>
        Private GetVersionNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Public Sub New()
            MyBase.New
            ' The Url is set only here, so assigning Url on an instance later redirects its
            ' subsequent calls.
            Me.Url = Global.DalriZo.My.MySettings.Default.DalriZo_DalriZoService_Service
        End Sub
        
        Public Event GetVersionNumberCompleted As GetVersionNumberCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVersionNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersionNumber() As String
            ' The operation takes no parameters, so the argument array is empty; element 0 of the
            ' returned array holds the operation's return value.
            Dim results() As Object = Me.Invoke("GetVersionNumber", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetVersionNumberAsync()
            ' Handlers of calls started this way see Nothing as UserState.
            Me.GetVersionNumberAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetVersionNumberAsync(ByVal userState As Object)
            If (Me.GetVersionNumberOperationCompleted Is Nothing) Then
                Me.GetVersionNumberOperationCompleted = AddressOf Me.OnGetVersionNumberOperationCompleted
            End If
            Me.InvokeAsync("GetVersionNumber", New Object(-1) {}, Me.GetVersionNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionNumberOperationCompleted(ByVal arg As Object)
            ' GetVersionNumberCompletedEvent is the backing field Visual Basic generates for the
            ' event; testing it skips building arguments when nobody listens.
            If (Not (Me.GetVersionNumberCompletedEvent) Is Nothing) Then
                ' The framework hands the callback an InvokeCompletedEventArgs, so this cast
                ' matches what InvokeAsync delivers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVersionNumberCompleted(Me, New GetVersionNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVersionNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw response array is kept unread until Result is accessed, so a failed call only
        ''' throws when Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend keeps construction of these arguments inside this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, cancellation flag and user state, which Error,
            ' Cancelled and UserState expose.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws when the call failed or was cancelled, so check Error and Cancelled
                ' before reading Result.
                Me.RaiseExceptionIfNecessary
                ' The version string is expected at index 0 of the results array.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handlers receive the Service instance that raised the event as sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetVersionNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionNumberCompletedEventArgs)
    
End Namespace
