' Sends SOAP requests over HTTP to one remote service to create campaigns, read a campaign's
' status, list or filter subscriptions, create a subscription and add subscribers, and defines the
' request records, enumerations, event arguments and handler delegates those calls use. Each
' blocking method packs its arguments into an Object array in parameter order, the base protocol
' class serializes them by that method's SOAP attributes, and the single reply value comes back as
' element 0 of the results array, which the method converts to its return type. The Async path
' caches a per-operation callback, hands it with a userState to the base class, and that callback
' wraps the base completion data in a typed EventArgs class and raises the matching event, whose
' Result property does the same element-0 conversion. The constructor, the Url setter and the
' UseDefaultCredentials setter share one flag that decides whether the current user's credentials
' may be switched off when the endpoint changes.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.respread.service
    
    ''' <summary>
    ''' SOAP client for the spread service. Each operation has three parts: a blocking method, a
    ''' pair of Async overloads, and a completion event. One instance can run several asynchronous
    ''' calls, told apart by their userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Spread Web ServiceSoap", [Namespace]:="http://spread.cyrilio.com/")>  _
    Public Class SpreadWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of the eight callback fields belongs to one operation. It stays Nothing until that
        ''' operation's first Async call, which points it at the matching On...OperationCompleted
        ''' method, and from then on the same delegate is passed to InvokeAsync every time.
        ''' </summary>
        Private createCampaignOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled in by getCampaignStatusAsync, so that completion lands in
        ''' OngetCampaignStatusOperationCompleted.
        ''' </summary>
        Private getCampaignStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same role for getAllSubscriptionAsync; its callback turns the finished call into a
        ''' getAllSubscriptionCompleted event.
        ''' </summary>
        Private getAllSubscriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getSubscriptionAsync, created on that method's first call.
        ''' </summary>
        Private getSubscriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for createSubscriptionAsync, created on that method's first call.
        ''' </summary>
        Private createSubscriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for addSubscriberByEmailAsync, the single-address add.
        ''' </summary>
        Private addSubscriberByEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for addSubscriberByInfoAsync, the single-record add.
        ''' </summary>
        Private addSubscriberByInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Used only by addSubscribersByInfoAsync, the one operation that takes an array of
        ''' records; its completion raises an event whose Result is a DataSet.
        ''' </summary>
        Private addSubscribersByInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials holds the value the constructor chose for a local
        ''' endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint is read from application settings. Only a local address on port 1024 or
        ''' higher switches on the Windows credentials of the current user. The flag is left False
        ''' in that case so the Url setter may switch them off again if the address later moves off
        ''' the machine. For any other address the flag is True, and the Url setter never touches
        ''' credentials.
        ''' </summary>
        Public Sub New()
            ' The base protocol object is built before the shadowing Url and UseDefaultCredentials
            ' members below touch any of its properties.
            MyBase.New
            ' Me.Url runs this class's shadowing setter, not the base property directly, so the
            ' local-to-remote check in that setter also runs now, while the flag still holds its
            ' default False.
            Me.Url = Global.DalriZo.My.MySettings.Default.DalriZo4_com_respread_service_Spread_x0020_Web_x0020_Service
            ' Worked case: a setting naming host localhost with port 8080 takes this branch;
            ' localhost with no port (80 for http) or any other host name goes to Else.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowing setter, which as a side effect sets the flag to True.
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because that setter has just set the flag
                ' to True; in the reverse order the flag would stay True, and a later move of Url
                ' to a remote host would keep the current user's Windows credentials switched on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Credentials are not touched in this branch, so UseDefaultCredentials keeps
                ' whatever starting value the base class gave it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows, not Overrides, so the credential check runs only when the client is
        ''' used through a SpreadWebService reference; code holding it as SoapHttpClientProtocol or
        ''' WebClientProtocol sets the base Url directly and skips the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old URL is tested before MyBase.Url is assigned, so the order matters.
                ' Default credentials are dropped only when three things hold: the service moves
                ' from a local address to a non-local one, the constructor was the one that
                ' switched them on, and no caller has set them since. MyBase.UseDefaultCredentials
                ' is written directly so that this reset does not mark the choice as explicit.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Worked case: the constructor started at localhost port 8080, so credentials
                    ' are on and the flag is False; setting Url to a remote host makes all three
                    ' tests true and credentials go off. Setting it to localhost port 9000 instead
                    ' leaves them on, because the new address still counts as local.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last, so the next assignment compares against this address as the old
                ' one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also Shadows: a value set through a base-class reference changes the credentials but
        ''' does not mark the flag, so the Url setter may still reset it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Setting the value through this property records it as the caller's choice. After
                ' that, later Url changes never undo it.
                MyBase.UseDefaultCredentials = value
                ' Nothing in this class sets the flag back to False afterwards, even when the
                ' caller sets the same value the constructor chose.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised only by its own On...OperationCompleted method, once for each
        ''' finished Async call of that operation. Handlers tell overlapping calls apart by
        ''' e.UserState and read the reply through e.Result.
        ''' </summary>
        Public Event createCampaignCompleted As createCampaignCompletedEventHandler
        
        ''' <summary>
        ''' Carries the CampaignStatus that getCampaignStatusAsync received.
        ''' </summary>
        Public Event getCampaignStatusCompleted As getCampaignStatusCompletedEventHandler
        
        ''' <summary>
        ''' Carries the DataSet returned by getAllSubscriptionAsync.
        ''' </summary>
        Public Event getAllSubscriptionCompleted As getAllSubscriptionCompletedEventHandler
        
        ''' <summary>
        ''' Carries the DataSet returned by getSubscriptionAsync for the status it was given.
        ''' </summary>
        Public Event getSubscriptionCompleted As getSubscriptionCompletedEventHandler
        
        ''' <summary>
        ''' Carries the service's Boolean answer to createSubscriptionAsync.
        ''' </summary>
        Public Event createSubscriptionCompleted As createSubscriptionCompletedEventHandler
        
        ''' <summary>
        ''' Carries the Boolean answer for the single address sent by addSubscriberByEmailAsync.
        ''' </summary>
        Public Event addSubscriberByEmailCompleted As addSubscriberByEmailCompletedEventHandler
        
        ''' <summary>
        ''' Carries the Boolean answer for the one Subscriber record sent by
        ''' addSubscriberByInfoAsync.
        ''' </summary>
        Public Event addSubscriberByInfoCompleted As addSubscriberByInfoCompletedEventHandler
        
        ''' <summary>
        ''' The only one of the three add-subscriber events whose Result is a DataSet rather than a
        ''' Boolean.
        ''' </summary>
        Public Event addSubscribersByInfoCompleted As addSubscribersByInfoCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: the first string is the SOAPAction header. Parameters travel
        ''' as child elements of a createCampaign element in the service namespace. The login email
        ''' and password go in the message body of every call, because no session is kept between
        ''' calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/createCampaign", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function createCampaign(ByVal loginEmail As String, ByVal password As String, ByVal campaignArgs As Campaign, ByVal category() As String, ByVal interval As Integer) As Integer
            ' Invoke blocks until the reply arrives. A SOAP fault returned by the service is
            ' thrown as a SoapException. results(0) holds the single return value of the wrapped
            ' response.
            Dim results() As Object = Me.Invoke("createCampaign", New Object() {loginEmail, password, campaignArgs, category, interval})
            ' CType only unboxes here: the reply text was already parsed as an integer inside
            ' Invoke, so a reply that is not a number fails there and this line is not reached.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Same as the overload below, with Nothing as the userState.
        ''' </summary>
        Public Overloads Sub createCampaignAsync(ByVal loginEmail As String, ByVal password As String, ByVal campaignArgs As Campaign, ByVal category() As String, ByVal interval As Integer)
            Me.createCampaignAsync(loginEmail, password, campaignArgs, category, interval, Nothing)
        End Sub
        
        ''' <summary>
        ''' Any object can serve as userState; the base class keeps it with the pending call and
        ''' hands it back as e.UserState in createCampaignCompleted.
        ''' </summary>
        Public Overloads Sub createCampaignAsync(ByVal loginEmail As String, ByVal password As String, ByVal campaignArgs As Campaign, ByVal category() As String, ByVal interval As Integer, ByVal userState As Object)
            ' The callback delegate is created on first use and then reused for every later call
            ' of this operation.
            If (Me.createCampaignOperationCompleted Is Nothing) Then
                Me.createCampaignOperationCompleted = AddressOf Me.OncreateCampaignOperationCompleted
            End If
            ' The operation name string must match the name of the synchronous method,
            ' createCampaign. The base class looks up that method's SOAP attributes and parameter
            ' list by this name. The array must list the arguments in the same order as that
            ' method's parameters.
            Me.InvokeAsync("createCampaign", New Object() {loginEmail, password, campaignArgs, category, interval}, Me.createCampaignOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion goes through the synchronization context that was current when the Async call
        ''' was made. On a Windows Forms UI thread, this handler and the event run on that thread.
        ''' If no handler is attached, the result is dropped, and so is any error or cancellation.
        ''' </summary>
        Private Sub OncreateCampaignOperationCompleted(ByVal arg As Object)
            ' createCampaignCompletedEvent is the hidden field Visual Basic creates behind the
            ' createCampaignCompleted event. It is Nothing while no handler is attached.
            If (Not (Me.createCampaignCompletedEvent) Is Nothing) Then
                ' arg arrives as Object because SendOrPostCallback takes a single Object; the cast
                ' restores the completion arguments the base class passed in.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied as they are; nothing is
                ' converted until a handler reads Result on the new arguments.
                RaiseEvent createCampaignCompleted(Me, New createCampaignCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped document/literal binding as createCampaign; campaignID is an Integer, the
        ''' same type createCampaign returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/getCampaignStatus", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCampaignStatus(ByVal loginEmail As String, ByVal password As String, ByVal campaignID As Integer) As CampaignStatus
            ' The service's reply is converted to the CampaignStatus enumeration by XML name, not
            ' by number.
            Dim results() As Object = Me.Invoke("getCampaignStatus", New Object() {loginEmail, password, campaignID})
            ' Unboxes the enumeration value the serializer built from the reply text.
            Return CType(results(0),CampaignStatus)
        End Function
        
        ''' <summary>
        ''' Starts the request with Nothing as userState, like the other short overloads.
        ''' </summary>
        Public Overloads Sub getCampaignStatusAsync(ByVal loginEmail As String, ByVal password As String, ByVal campaignID As Integer)
            Me.getCampaignStatusAsync(loginEmail, password, campaignID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the createCampaignAsync pattern: the callback field is filled once, then the
        ''' arguments go to InvokeAsync in getCampaignStatus's parameter order.
        ''' </summary>
        Public Overloads Sub getCampaignStatusAsync(ByVal loginEmail As String, ByVal password As String, ByVal campaignID As Integer, ByVal userState As Object)
            If (Me.getCampaignStatusOperationCompleted Is Nothing) Then
                Me.getCampaignStatusOperationCompleted = AddressOf Me.OngetCampaignStatusOperationCompleted
            End If
            Me.InvokeAsync("getCampaignStatus", New Object() {loginEmail, password, campaignID}, Me.getCampaignStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCampaignStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCampaignStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base arguments in getCampaignStatusCompletedEventArgs, so e.Result is
                ' typed as CampaignStatus.
                RaiseEvent getCampaignStatusCompleted(Me, New getCampaignStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here whose request carries nothing but the login pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/getAllSubscription", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAllSubscription(ByVal loginEmail As String, ByVal password As String) As System.Data.DataSet
            ' The returned DataSet is rebuilt from the schema and rows sent in the reply. Its
            ' tables and columns are whatever the service returns.
            Dim results() As Object = Me.Invoke("getAllSubscription", New Object() {loginEmail, password})
            ' CType is a reference cast for DataSet: if results(0) is Nothing, the caller gets
            ' Nothing and must check it before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getAllSubscriptionAsync(ByVal loginEmail As String, ByVal password As String)
            Me.getAllSubscriptionAsync(loginEmail, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback as the other Async overloads; the two login strings are the whole
        ''' argument array.
        ''' </summary>
        Public Overloads Sub getAllSubscriptionAsync(ByVal loginEmail As String, ByVal password As String, ByVal userState As Object)
            If (Me.getAllSubscriptionOperationCompleted Is Nothing) Then
                Me.getAllSubscriptionOperationCompleted = AddressOf Me.OngetAllSubscriptionOperationCompleted
            End If
            ' The array order must match getAllSubscription's two parameters, since the base class
            ' serializes by that method's signature.
            Me.InvokeAsync("getAllSubscription", New Object() {loginEmail, password}, Me.getAllSubscriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAllSubscriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAllSubscriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' e.Result will be the DataSet, converted only when a handler reads it.
                RaiseEvent getAllSubscriptionCompleted(Me, New getAllSubscriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The status argument is serialized by name, so a SubscriptionStatus cast from an integer
        ''' that matches no member cannot be written, and the call fails before anything is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/getSubscription", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSubscription(ByVal loginEmail As String, ByVal password As String, ByVal status As SubscriptionStatus) As System.Data.DataSet
            ' Same request as getAllSubscription, plus a status filter, which is sent as the
            ' enumeration's XML name.
            Dim results() As Object = Me.Invoke("getSubscription", New Object() {loginEmail, password, status})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getSubscriptionAsync(ByVal loginEmail As String, ByVal password As String, ByVal status As SubscriptionStatus)
            Me.getSubscriptionAsync(loginEmail, password, status, Nothing)
        End Sub
        
        ''' <summary>
        ''' The status value is boxed into the array; the base class looks up getSubscription by
        ''' name to learn how to write it.
        ''' </summary>
        Public Overloads Sub getSubscriptionAsync(ByVal loginEmail As String, ByVal password As String, ByVal status As SubscriptionStatus, ByVal userState As Object)
            If (Me.getSubscriptionOperationCompleted Is Nothing) Then
                Me.getSubscriptionOperationCompleted = AddressOf Me.OngetSubscriptionOperationCompleted
            End If
            Me.InvokeAsync("getSubscription", New Object() {loginEmail, password, status}, Me.getSubscriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSubscriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.getSubscriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with getSubscriptionCompletedEventArgs, whose Result is the DataSet.
                RaiseEvent getSubscriptionCompleted(Me, New getSubscriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both string arguments are sent as element text, with any markup in them escaped by the
        ''' serializer rather than embedded as XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/createSubscription", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function createSubscription(ByVal loginEmail As String, ByVal password As String, ByVal subscriptionName As String, ByVal description As String) As Boolean
            ' A False result is the service's own answer and does not raise an exception here.
            ' Transport and SOAP errors still throw.
            Dim results() As Object = Me.Invoke("createSubscription", New Object() {loginEmail, password, subscriptionName, description})
            ' Inside Invoke the reply was parsed as an XML Schema boolean, so the text true or 1
            ' gives True and false or 0 gives False; CType then only unboxes it.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub createSubscriptionAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriptionName As String, ByVal description As String)
            Me.createSubscriptionAsync(loginEmail, password, subscriptionName, description, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four-element argument array in createSubscription's parameter order.
        ''' </summary>
        Public Overloads Sub createSubscriptionAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriptionName As String, ByVal description As String, ByVal userState As Object)
            If (Me.createSubscriptionOperationCompleted Is Nothing) Then
                Me.createSubscriptionOperationCompleted = AddressOf Me.OncreateSubscriptionOperationCompleted
            End If
            ' The operation name must stay createSubscription for the base class to find the
            ' method's SOAP attributes.
            Me.InvokeAsync("createSubscription", New Object() {loginEmail, password, subscriptionName, description}, Me.createSubscriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OncreateSubscriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.createSubscriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent createSubscriptionCompleted(Me, New createSubscriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' optInType is an enumeration, not a Boolean: DoubleOptIn.True goes out as the text True
        ''' and DoubleOptIn.False as False, taken from the member names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/addSubscriberByEmail", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function addSubscriberByEmail(ByVal loginEmail As String, ByVal password As String, ByVal subscriberEmail As String, ByVal subscription As String, ByVal optInType As DoubleOptIn) As Boolean
            ' Only the address is sent. Compare addSubscriberByInfo, which sends a full Subscriber
            ' record.
            Dim results() As Object = Me.Invoke("addSubscriberByEmail", New Object() {loginEmail, password, subscriberEmail, subscription, optInType})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub addSubscriberByEmailAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberEmail As String, ByVal subscription As String, ByVal optInType As DoubleOptIn)
            Me.addSubscriberByEmailAsync(loginEmail, password, subscriberEmail, subscription, optInType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument order as addSubscriberByEmail: login pair, subscriber address,
        ''' subscription string, opt-in choice.
        ''' </summary>
        Public Overloads Sub addSubscriberByEmailAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberEmail As String, ByVal subscription As String, ByVal optInType As DoubleOptIn, ByVal userState As Object)
            If (Me.addSubscriberByEmailOperationCompleted Is Nothing) Then
                Me.addSubscriberByEmailOperationCompleted = AddressOf Me.OnaddSubscriberByEmailOperationCompleted
            End If
            Me.InvokeAsync("addSubscriberByEmail", New Object() {loginEmail, password, subscriberEmail, subscription, optInType}, Me.addSubscriberByEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnaddSubscriberByEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.addSubscriberByEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent addSubscriberByEmailCompleted(Me, New addSubscriberByEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same five-argument layout as addSubscriberByEmail, with a Subscriber record in third
        ''' place instead of a bare address; the record is written as one nested element whose
        ''' children are its properties.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/addSubscriberByInfo", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function addSubscriberByInfo(ByVal loginEmail As String, ByVal password As String, ByVal subscriberArgs As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn) As Boolean
            Dim results() As Object = Me.Invoke("addSubscriberByInfo", New Object() {loginEmail, password, subscriberArgs, subscription, optInType})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub addSubscriberByInfoAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberArgs As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn)
            Me.addSubscriberByInfoAsync(loginEmail, password, subscriberArgs, subscription, optInType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Layout matches addSubscriberByInfo; the callback field is created on first use.
        ''' </summary>
        Public Overloads Sub addSubscriberByInfoAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberArgs As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn, ByVal userState As Object)
            If (Me.addSubscriberByInfoOperationCompleted Is Nothing) Then
                Me.addSubscriberByInfoOperationCompleted = AddressOf Me.OnaddSubscriberByInfoOperationCompleted
            End If
            Me.InvokeAsync("addSubscriberByInfo", New Object() {loginEmail, password, subscriberArgs, subscription, optInType}, Me.addSubscriberByInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnaddSubscriberByInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.addSubscriberByInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent addSubscriberByInfoCompleted(Me, New addSubscriberByInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' IsNullable:=false on the array items means a Nothing entry in subscriberArgs is left out
        ''' of the message instead of being sent as an empty nil element. The service therefore
        ''' receives fewer records than the array holds.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://spread.cyrilio.com/addSubscribersByInfo", RequestNamespace:="http://spread.cyrilio.com/", ResponseNamespace:="http://spread.cyrilio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function addSubscribersByInfo(ByVal loginEmail As String, ByVal password As String, <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ByVal subscriberArgs() As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn) As System.Data.DataSet
            ' The batch call returns a DataSet instead of a Boolean, so the outcome can be read
            ' record by record from the service's reply.
            Dim results() As Object = Me.Invoke("addSubscribersByInfo", New Object() {loginEmail, password, subscriberArgs, subscription, optInType})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub addSubscribersByInfoAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberArgs() As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn)
            Me.addSubscribersByInfoAsync(loginEmail, password, subscriberArgs, subscription, optInType, Nothing)
        End Sub
        
        ''' <summary>
        ''' subscriberArgs goes into the argument array as one element, the whole array. The base
        ''' class serializes it by the attributes on addSubscribersByInfo's parameter, found by
        ''' name, so the IsNullable rule there applies to this Async call too, though this parameter
        ''' carries no attribute.
        ''' </summary>
        Public Overloads Sub addSubscribersByInfoAsync(ByVal loginEmail As String, ByVal password As String, ByVal subscriberArgs() As Subscriber, ByVal subscription As String, ByVal optInType As DoubleOptIn, ByVal userState As Object)
            If (Me.addSubscribersByInfoOperationCompleted Is Nothing) Then
                Me.addSubscribersByInfoOperationCompleted = AddressOf Me.OnaddSubscribersByInfoOperationCompleted
            End If
            Me.InvokeAsync("addSubscribersByInfo", New Object() {loginEmail, password, subscriberArgs, subscription, optInType}, Me.addSubscribersByInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnaddSubscribersByInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.addSubscribersByInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result on these arguments is the DataSet from the reply to the whole array.
                RaiseEvent addSubscribersByInfoCompleted(Me, New addSubscribersByInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This makes the base cancellation callable on the client. It matches pending calls by
        ''' userState. Calls started with the overload that passes Nothing cannot be told apart from
        ''' one another. A cancelled call still raises its completion event, with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Only forwards, so a call made through a base-class reference reaches the same
            ' cancellation.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns False here, before the Uri constructor below could throw on it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes this constructor throw UriFormatException,
            ' which reaches whichever caller passed it: the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port reports the scheme's default port when the URL names none, so for http and
            ' https the limit is met only by an explicit port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Data carried by createCampaign. Property names are also the XML element names, so renaming
    ''' one changes the message the service receives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://spread.cyrilio.com/")>  _
    Public Class Campaign
        
        ''' <summary>
        ''' Each private field backs the public property whose name drops the Field suffix; the
        ''' serializer writes the public properties, so these field names never appear in the XML.
        ''' </summary>
        Private campaignNameField As String
        
        Private fromEmailField As String
        
        Private fromField As String
        
        Private subjectField As String
        
        Private contentField As String
        
        Private signatureField As String
        
        Private scheduleField As Date
        
        Public Property campaignName() As String
            Get
                Return Me.campaignNameField
            End Get
            Set
                Me.campaignNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' fromEmail and from are separate elements, and nothing here derives one from the other.
        ''' </summary>
        Public Property fromEmail() As String
            Get
                Return Me.fromEmailField
            End Get
            Set
                Me.fromEmailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape From, which is a Visual Basic keyword. The element on the wire is
        ''' still "from".
        ''' </summary>
        Public Property [from]() As String
            Get
                Return Me.fromField
            End Get
            Set
                Me.fromField = value
            End Set
        End Property
        
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
            End Set
        End Property
        
        ''' <summary>
        ''' content is sent as element text; any markup in it is escaped by the serializer rather
        ''' than embedded as XML.
        ''' </summary>
        Public Property content() As String
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property
        
        Public Property signature() As String
            Get
                Return Me.signatureField
            End Get
            Set
                Me.signatureField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so schedule is always written. When it is never set, it goes out
        ''' as Date.MinValue and not as an empty element.
        ''' </summary>
        Public Property schedule() As Date
            Get
                Return Me.scheduleField
            End Get
            Set
                Me.scheduleField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Contact record for addSubscriberByInfo and addSubscribersByInfo. Every member is a String. A
    ''' member left as Nothing is omitted from the XML, while an empty string is sent as an empty
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://spread.cyrilio.com/")>  _
    Public Class Subscriber
        
        ''' <summary>
        ''' Eighteen fields, each backing the property of the same name without the Field suffix.
        ''' </summary>
        Private emailField As String
        
        Private firstNameField As String
        
        Private middleNameField As String
        
        Private lastNameField As String
        
        Private jobTitleField As String
        
        Private companyField As String
        
        Private homePhoneField As String
        
        Private address1Field As String
        
        Private address2Field As String
        
        Private address3Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private countryField As String
        
        Private postalCodeField As String
        
        Private subPostalCodeField As String
        
        Private customField1Field As String
        
        Private customField2Field As String
        
        Private customField3Field As String
        
        ''' <summary>
        ''' The serializer treats email like any other optional string; nothing in this class
        ''' requires it, so a record without an email is still sent.
        ''' </summary>
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property middleName() As String
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
            End Set
        End Property
        
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property jobTitle() As String
            Get
                Return Me.jobTitleField
            End Get
            Set
                Me.jobTitleField = value
            End Set
        End Property
        
        Public Property company() As String
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        Public Property homePhone() As String
            Get
                Return Me.homePhoneField
            End Get
            Set
                Me.homePhoneField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The three address lines are separate elements; moving text between them changes what the
        ''' service receives.
        ''' </summary>
        Public Property address1() As String
            Get
                Return Me.address1Field
            End Get
            Set
                Me.address1Field = value
            End Set
        End Property
        
        Public Property address2() As String
            Get
                Return Me.address2Field
            End Get
            Set
                Me.address2Field = value
            End Set
        End Property
        
        Public Property address3() As String
            Get
                Return Me.address3Field
            End Get
            Set
                Me.address3Field = value
            End Set
        End Property
        
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property country() As String
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
        
        Public Property subPostalCode() As String
            Get
                Return Me.subPostalCodeField
            End Get
            Set
                Me.subPostalCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The three custom fields carry free text whose meaning nothing in this client fixes.
        ''' </summary>
        Public Property customField1() As String
            Get
                Return Me.customField1Field
            End Get
            Set
                Me.customField1Field = value
            End Set
        End Property
        
        Public Property customField2() As String
            Get
                Return Me.customField2Field
            End Get
            Set
                Me.customField2Field = value
            End Set
        End Property
        
        Public Property customField3() As String
            Get
                Return Me.customField3Field
            End Get
            Set
                Me.customField3Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for createCampaignCompleted. The results array comes straight from the base
    ''' class's completion arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createCampaignCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the base class's results array as passed in; only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so that only this assembly builds these arguments, from the completion callback.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result after a failed or cancelled call throws instead of returning a value.
        ''' Check Error and Cancelled first. Otherwise the value is results(0) converted to Integer.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' This throws when Cancelled is True or Error is set, so results(0) is read only
                ' after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The four member names are the exact text a getCampaignStatus reply must carry; reply text
    ''' that matches none of them makes deserialization fail inside Invoke.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://spread.cyrilio.com/")>  _
    Public Enum CampaignStatus
        
        ''' <summary>
        ''' Scheduled has the underlying value 0, but numbers never cross the wire, so reordering
        ''' the members changes no message.
        ''' </summary>
        Scheduled
        
        Sending
        
        Sent
        
        Failed
    End Enum
    
    ''' <summary>
    ''' Used only as getSubscription's filter. For example, SubscriptionStatus.Unsubscribed goes out
    ''' as the text Unsubscribed, whatever its position in the list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://spread.cyrilio.com/")>  _
    Public Enum SubscriptionStatus
        
        Active
        
        Unconfirmed
        
        Unsubscribed
    End Enum
    
    ''' <summary>
    ''' Used by all three add-subscriber operations. Despite the names it is an enumeration:
    ''' DoubleOptIn.True has the underlying value 0 and DoubleOptIn.False the value 1, so CType(1,
    ''' DoubleOptIn) gives DoubleOptIn.False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://spread.cyrilio.com/")>  _
    Public Enum DoubleOptIn
        
        ''' <summary>
        ''' Brackets escape the keyword True; the name written to XML is still True.
        ''' </summary>
        [True]
        
        [False]
    End Enum
    
    ''' <summary>
    ''' Every createCampaignCompleted handler must match this; sender is the SpreadWebService
    ''' instance that raised the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub createCampaignCompletedEventHandler(ByVal sender As Object, ByVal e As createCampaignCompletedEventArgs)
    
    ''' <summary>
    ''' Handler shape for getCampaignStatusCompleted, using the typed arguments defined below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub getCampaignStatusCompletedEventHandler(ByVal sender As Object, ByVal e As getCampaignStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Same shape as createCampaignCompletedEventArgs, with Result unboxing element 0 as a
    ''' CampaignStatus.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCampaignStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CampaignStatus
            Get
                ' On a failed call this throws a TargetInvocationException whose inner exception
                ' is Error; on a cancelled call it throws InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CampaignStatus)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for getAllSubscriptionCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub getAllSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As getAllSubscriptionCompletedEventArgs)
    
    ''' <summary>
    ''' Result here is a reference conversion to DataSet after the base check, so a Nothing element
    ''' gives Nothing instead of an exception.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAllSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for getSubscriptionCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub getSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As getSubscriptionCompletedEventArgs)
    
    ''' <summary>
    ''' Identical in form to getAllSubscriptionCompletedEventArgs; only the event it serves differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for createSubscriptionCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub createSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As createSubscriptionCompletedEventArgs)
    
    ''' <summary>
    ''' A False Result is the service's answer; a failed or cancelled call throws from Result
    ''' instead of giving False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for addSubscriberByEmailCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub addSubscriberByEmailCompletedEventHandler(ByVal sender As Object, ByVal e As addSubscriberByEmailCompletedEventArgs)
    
    ''' <summary>
    ''' Boolean Result for one address, read the same way as in
    ''' createSubscriptionCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class addSubscriberByEmailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for addSubscriberByInfoCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub addSubscriberByInfoCompletedEventHandler(ByVal sender As Object, ByVal e As addSubscriberByInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Boolean Result for one Subscriber record, after the same base check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class addSubscriberByInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler shape for addSubscribersByInfoCompleted, the array operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub addSubscribersByInfoCompletedEventHandler(ByVal sender As Object, ByVal e As addSubscribersByInfoCompletedEventArgs)
    
    ''' <summary>
    ''' The last of the eight argument classes; Result gives the DataSet from addSubscribersByInfo
    ''' after the base check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class addSubscribersByInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
