' Client proxy for a SOAP registration web service, built on SoapHttpClientProtocol, that sends
' string arguments to remote operations and hands back each operation's single string reply. Each
' operation can be reached in two ways. A blocking function calls Invoke and casts the first
' result. An Async pair creates a per-operation SendOrPostCallback when first needed and starts
' InvokeAsync; the base class later hands InvokeCompletedEventArgs to a private
' On...OperationCompleted handler, which raises the matching public Completed event. The operation
' name string given to Invoke and InvokeAsync is what ties each call to the attributes on its
' synchronous function. Shared instance state is limited to the cached callbacks, the attached
' event handlers and the useDefaultCredentialsSetExplicitly flag, which the constructor, both
' shadowed properties and IsLocalFileSystemWebService keep consistent between them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' SOAP client for the WebRegistrationSoap binding. Every operation uses document/literal with
    ''' wrapped parameters in one service namespace and returns a single string. The endpoint comes
    ''' from application settings and can be changed through Url. UseDefaultCredentials follows the
    ''' localhost rule kept by the constructor, the Url setter and IsLocalFileSystemWebService.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://registration.example/webservices/")>  _
    Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One completion callback per operation. Each stays Nothing until its operation is first
        ''' started asynchronously on this instance, and is then reused for every later call.
        ''' </summary>
        Private LanraTixGetEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the delegate InvokeAsync calls when a TrialRegistration request finishes. Once
        ''' set, it points at OnTrialRegistrationOperationCompleted, and this class never resets it
        ''' to Nothing.
        ''' </summary>
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for the unregister operation. It is kept apart from the register
        ''' one, so each reply is routed to its own event.
        ''' </summary>
        Private ActivememoryManagerUnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for ActivememoryManagerRegisterProduct. SendOrPostCallback takes a
        ''' single Object, which is why the handler it targets receives its argument untyped and
        ''' must cast it.
        ''' </summary>
        Private ActivememoryManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for NetworkVersionRegisterProduct. The userState-taking Async
        ''' overload fills it in the first time that overload runs.
        ''' </summary>
        Private NetworkVersionRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for CalendarViewPlusRegisterProduct. The variant with 10 in its name
        ''' has its own field and handler, so the two never share a callback.
        ''' </summary>
        Private CalendarViewPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for LanraTixRegisterProduct. LanraTix6 and LanraTix10 each keep a
        ''' separate one.
        ''' </summary>
        Private LanraTixRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for LanraTix6RegisterProduct, created on first asynchronous use and
        ''' kept for the life of the instance.
        ''' </summary>
        Private LanraTix6RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for HomePagePlusRegisterProduct, created on first asynchronous use
        ''' and reused afterwards.
        ''' </summary>
        Private HomePagePlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for ACTMultiLaunchRegisterProduct, assigned only inside its own
        ''' Async overload.
        ''' </summary>
        Private ACTMultiLaunchRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for TaskListPlusRegisterProduct, distinct from the one for
        ''' TaskListPlus10RegisterProduct.
        ''' </summary>
        Private TaskListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for TheAssociatorRegisterProduct, separate from the TheAssociator10
        ''' callback.
        ''' </summary>
        Private TheAssociatorRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for ResearchAssistantRegisterProduct. It stays Nothing on instances
        ''' that only use the blocking call.
        ''' </summary>
        Private ResearchAssistantRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for OpportunityListPlusRegisterProduct, separate from the
        ''' OpportunityListPlus10 callback.
        ''' </summary>
        Private OpportunityListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for EmailTemplateButtonRegisterProduct, assigned once and then
        ''' reused.
        ''' </summary>
        Private EmailTemplateButtonRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for GallanexToolkit10RegisterProduct. This client has no
        ''' GallanexToolkit operation without 10 in its name.
        ''' </summary>
        Private GallanexToolkit10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for TaskListPlus10RegisterProduct, routed to its own handler and
        ''' event.
        ''' </summary>
        Private TaskListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for CalendarViewPlus10RegisterProduct, routed to its own handler and
        ''' event.
        ''' </summary>
        Private CalendarViewPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for OpportunityListPlus10RegisterProduct, routed to its own handler
        ''' and event.
        ''' </summary>
        Private OpportunityListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for LanraTix10RegisterProduct, the third separate LanraTix register
        ''' callback.
        ''' </summary>
        Private LanraTix10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for TheAssociator10RegisterProduct, routed to its own handler and
        ''' event.
        ''' </summary>
        Private TheAssociator10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for ProjectManager10RegisterProduct, the last of the per-operation
        ''' callbacks.
        ''' </summary>
        Private ProjectManager10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials was switched on automatically for a localhost
        ''' endpoint. Only in that state may the Url setter switch it back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes no arguments, so every instance starts from the same settings value; callers
        ''' retarget an instance afterwards through Url.
        ''' </summary>
        Public Sub New()
            ' Runs the SoapHttpClientProtocol constructor first, so base defaults such as
            ' UseDefaultCredentials being False exist before the Url setter and the credential
            ' test below read or change them. At this point useDefaultCredentialsSetExplicitly
            ' still holds the Boolean default, False.
            MyBase.New
            ' Goes through the shadowed Url setter, so the endpoint from settings follows the same
            ' credential rule as any later change.
            Me.Url = My.MySettings.Default.Gallanex_Common_WebService_localhost_WebRegistration
            ' The settings value must be Nothing, String.Empty or an absolute URI. Anything else
            ' makes System.Uri throw out of this constructor.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' A localhost endpoint gets the current Windows user's credentials without the
                ' caller asking for them.
                Me.UseDefaultCredentials = true
                ' The reset must come after the assignment above. The shadowed
                ' UseDefaultCredentials setter always marks the flag as explicit. If it stayed
                ' True, the Url setter would never drop the automatic credentials when the client
                ' is later pointed away from localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Every non-local endpoint counts as explicitly configured. Later Url changes on
                ' this instance then never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides. Code that holds this object as SoapHttpClientProtocol or
        ''' WebClientProtocol reaches the base Url and bypasses the credential rule in this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base class. The shadow changes only what happens on
                ' assignment.
                Return MyBase.Url
            End Get
            Set
                ' Drops default credentials only when the endpoint moves away from localhost on
                ' port 1024 or above, and only if the caller has never set UseDefaultCredentials.
                ' For example, a move from localhost:8080 to another host turns them off, but a
                ' move from localhost:8080 to localhost:9090 keeps them. A move the other way
                ' never turns them on. The test reads MyBase.Url, the old value, so it must run
                ' before the new value is stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so this automatic change is not counted
                    ' as the caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored with no check of its own. AndAlso stops at the first False operand, so
                ' the new value is parsed by System.Uri only when the old URL is localhost and the
                ' flag is False. In every other case, even a malformed string is stored here
                ' without any exception, and it fails only when a call is made.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property in the same way as Url. Every assignment marks the credentials
        ''' as chosen by the caller, even one that repeats the current value. From then on, Url
        ''' changes no longer alter them.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Returns the base value, which the Url setter may have turned off without ever
                ' touching the flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Assigning False here also counts as explicit. A client built for localhost and
                ' then given UseDefaultCredentials = False keeps False, and later Url changes
                ' leave it alone.
                MyBase.UseDefaultCredentials = value
                ' No member other than the constructor sets this flag back to False, so once a
                ' caller assigns the property, the choice lasts for the life of the instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Completion events for the asynchronous calls. Each is raised only by its own
        ''' On...OperationCompleted handler, and only while at least one handler is attached.
        ''' </summary>
        Public Event LanraTixGetEmailAddressCompleted As LanraTixGetEmailAddressCompletedEventHandler
        
        ''' <summary>
        ''' Raised when TrialRegistrationAsync completes. A handler attached after the call starts
        ''' still receives it, because subscribers are checked only when the reply arrives.
        ''' </summary>
        Public Event TrialRegistrationCompleted As TrialRegistrationCompletedEventHandler
        
        ''' <summary>
        ''' Raised when the unregister request completes, including on failure or cancellation.
        ''' Error and Cancelled come straight from the base class's arguments.
        ''' </summary>
        Public Event ActivememoryManagerUnRegisterProductCompleted As ActivememoryManagerUnRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ActivememoryManagerRegisterProductAsync completes. Handlers run in the order
        ''' they were attached.
        ''' </summary>
        Public Event ActivememoryManagerRegisterProductCompleted As ActivememoryManagerRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when NetworkVersionRegisterProductAsync completes. Detaching every handler before
        ''' the reply arrives means the reply is dropped.
        ''' </summary>
        Public Event NetworkVersionRegisterProductCompleted As NetworkVersionRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when CalendarViewPlusRegisterProductAsync completes. It does not fire for the 10
        ''' variant, which has its own event.
        ''' </summary>
        Public Event CalendarViewPlusRegisterProductCompleted As CalendarViewPlusRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for LanraTixRegisterProductAsync, not for the LanraTix6 or LanraTix10 calls.
        ''' </summary>
        Public Event LanraTixRegisterProductCompleted As LanraTixRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for LanraTix6RegisterProductAsync completions.
        ''' </summary>
        Public Event LanraTix6RegisterProductCompleted As LanraTix6RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when HomePagePlusRegisterProductAsync completes. The sender argument is this
        ''' client instance.
        ''' </summary>
        Public Event HomePagePlusRegisterProductCompleted As HomePagePlusRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ACTMultiLaunchRegisterProductAsync completes, on the context captured when
        ''' the call started.
        ''' </summary>
        Public Event ACTMultiLaunchRegisterProductCompleted As ACTMultiLaunchRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for TaskListPlusRegisterProductAsync. TaskListPlus10 completions go to a
        ''' separate event.
        ''' </summary>
        Public Event TaskListPlusRegisterProductCompleted As TaskListPlusRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when TheAssociatorRegisterProductAsync completes.
        ''' </summary>
        Public Event TheAssociatorRegisterProductCompleted As TheAssociatorRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ResearchAssistantRegisterProductAsync completes. The blocking
        ''' ResearchAssistantRegisterProduct function never raises it.
        ''' </summary>
        Public Event ResearchAssistantRegisterProductCompleted As ResearchAssistantRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when OpportunityListPlusRegisterProductAsync completes.
        ''' </summary>
        Public Event OpportunityListPlusRegisterProductCompleted As OpportunityListPlusRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when EmailTemplateButtonRegisterProductAsync completes.
        ''' </summary>
        Public Event EmailTemplateButtonRegisterProductCompleted As EmailTemplateButtonRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GallanexToolkit10RegisterProductAsync completes.
        ''' </summary>
        Public Event GallanexToolkit10RegisterProductCompleted As GallanexToolkit10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when TaskListPlus10RegisterProductAsync completes.
        ''' </summary>
        Public Event TaskListPlus10RegisterProductCompleted As TaskListPlus10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when CalendarViewPlus10RegisterProductAsync completes.
        ''' </summary>
        Public Event CalendarViewPlus10RegisterProductCompleted As CalendarViewPlus10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when OpportunityListPlus10RegisterProductAsync completes.
        ''' </summary>
        Public Event OpportunityListPlus10RegisterProductCompleted As OpportunityListPlus10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when LanraTix10RegisterProductAsync completes.
        ''' </summary>
        Public Event LanraTix10RegisterProductCompleted As LanraTix10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when TheAssociator10RegisterProductAsync completes.
        ''' </summary>
        Public Event TheAssociator10RegisterProductCompleted As TheAssociator10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ProjectManager10RegisterProductAsync completes. Like the other Completed
        ''' events, its single argument object carries the result, the error, the cancel state and
        ''' the user state.
        ''' </summary>
        Public Event ProjectManager10RegisterProductCompleted As ProjectManager10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' The first argument is the SOAPAction header value. With Literal use and Wrapped style,
        ''' the request element is named after the operation, and each argument is sent as a child
        ''' element named after its VB parameter. Renaming SerialNumber therefore changes the XML
        ''' the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixGetEmailAddress(ByVal SerialNumber As String) As String
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the method name exactly. The call blocks the calling thread until the response
            ' arrives or Timeout expires. A SOAP fault comes back as SoapException and a transport
            ' failure as WebException, and neither is caught here.
            Dim results() As Object = Me.Invoke("LanraTixGetEmailAddress", New Object() {SerialNumber})
            ' results holds only the return value, at index 0. A nil result arrives as Nothing, so
            ' callers must allow for a Nothing string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the lookup with no user state. Its completion then cannot be told apart from
        ''' other stateless calls by UserState.
        ''' </summary>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String)
            ' Forwards Nothing as userState. Every completion then reports UserState as Nothing,
            ' so handlers must match replies some other way when several of these calls overlap.
            Me.LanraTixGetEmailAddressAsync(SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged as UserState in the completion event and is the key
        ''' CancelAsync matches. Keep it distinct among the calls still pending on this instance.
        ''' </summary>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and reused for every
            ' later one.
            If (Me.LanraTixGetEmailAddressOperationCompleted Is Nothing) Then
                ' Binds to this instance's handler. The delegate keeps the client reachable while
                ' a call is pending, because the base class holds it until completion.
                Me.LanraTixGetEmailAddressOperationCompleted = AddressOf Me.OnLanraTixGetEmailAddressOperationCompleted
            End If
            ' Returns at once, and the result arrives through
            ' LanraTixGetEmailAddressCompleted. InvokeAsync reads the SOAP metadata of the
            ' synchronous method with this name, so that method must keep its name even if only
            ' the asynchronous form is used. Completion is posted through the
            ' SynchronizationContext captured when the call starts, so a call begun on a Windows
            ' Forms UI thread completes on that thread.
            Me.InvokeAsync("LanraTixGetEmailAddress", New Object() {SerialNumber}, Me.LanraTixGetEmailAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class built for this call.
        ''' </summary>
        Private Sub OnLanraTixGetEmailAddressOperationCompleted(ByVal arg As Object)
            ' LanraTixGetEmailAddressCompletedEvent is the hidden backing field VB declares
            ' for the event. If no handler is attached, nothing is raised and the result and any
            ' error are discarded.
            If (Not (Me.LanraTixGetEmailAddressCompletedEvent) Is Nothing) Then
                ' Results is the same one-element array the synchronous path reads. On failure,
                ' Error holds the exception, and on cancellation, Cancelled is True. Both pass to
                ' the handler unchanged.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the operation-specific arguments from the four base values in a fixed
                ' order. RaiseEvent runs every attached handler synchronously on the thread the
                ' base class posted to, and an exception from a handler leaves this callback.
                RaiseEvent LanraTixGetEmailAddressCompleted(Me, New LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Submits a trial sign-up. All twenty values are strings, including UserCountAvailable and
        ''' UserCountDatabase, so any counts must be converted to text by the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' The array order must match the parameter list exactly. Invoke pairs values with
            ' parameters by position, so swapping two entries here sends each value under the
            ' other's element name without any error.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' Unboxes the single return value. Because the response is read against the String
            ' return type of this function, the element is a String or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience form for callers that never need to tell concurrent trial sign-ups apart or
        ''' cancel one by state.
        ''' </summary>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            ' Passes Nothing as the user state to the twenty-one-argument overload.
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The twenty values travel to InvokeAsync exactly as given, and userState comes back on
        ''' TrialRegistrationCompleted.
        ''' </summary>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' Checked on every call but true only the first time, so later calls skip the delegate
            ' allocation.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                ' The handler named here must keep the Sub (Object) shape that SendOrPostCallback
                ' requires.
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' Sends the same twenty values in the same order as the synchronous call, plus the
            ' callback and userState.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class finishes a trial registration request, whether it succeeded,
        ''' failed or was cancelled.
        ''' </summary>
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            ' If no handler is attached to TrialRegistrationCompleted, the reply and any error are
            ' discarded.
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                ' The cast succeeds because the base class always passes InvokeCompletedEventArgs
                ' to callbacks registered through InvokeAsync. Any other caller passing another
                ' type would get InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed on unchanged, so a failed
                ' request reaches handlers as a non-Nothing Error rather than as an exception.
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only unregister operation in this client. It takes the same contact, e-mail and
        ''' serial number as ActivememoryManagerRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerUnRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerUnRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' sContact and semail become the element names on the wire, so their spelling and
            ' letter case must stay as they are.
            Dim results() As Object = Me.Invoke("ActivememoryManagerUnRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Hands back whatever string the service returns for the unregister request. This code
            ' does not interpret it, so callers decide what counts as success.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts an unregister request with Nothing as user state, so a handler cannot tell it
        ''' apart from other stateless calls by UserState alone.
        ''' </summary>
        Public Overloads Sub ActivememoryManagerUnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Fills userState with Nothing and delegates, so the callback set-up lives in one
            ' place.
            Me.ActivememoryManagerUnRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same three-argument order as the blocking call, with userState added last.
        ''' </summary>
        Public Overloads Sub ActivememoryManagerUnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The first asynchronous unregister on this instance creates the callback, and later
            ' ones reuse it.
            If (Me.ActivememoryManagerUnRegisterProductOperationCompleted Is Nothing) Then
                ' Points the cached delegate at the unregister handler. A mismatch here would
                ' route replies to the wrong event.
                Me.ActivememoryManagerUnRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerUnRegisterProductOperationCompleted
            End If
            ' Returns as soon as the request is queued. A reply, an error or a cancellation later
            ' goes through the cached callback.
            Me.InvokeAsync("ActivememoryManagerUnRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerUnRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion arguments for an unregister request.
        ''' </summary>
        Private Sub OnActivememoryManagerUnRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks the hidden backing field. With no handlers attached, the reply is dropped
            ' without being cast.
            If (Not (Me.ActivememoryManagerUnRegisterProductCompletedEvent) Is Nothing) Then
                ' Converts the untyped callback argument into the base arguments type so its four
                ' values can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base values in the unregister-specific arguments type and raises the
                ' event for every attached handler.
                RaiseEvent ActivememoryManagerUnRegisterProductCompleted(Me, New ActivememoryManagerUnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registers a serial number against a contact and e-mail. Every RegisterProduct operation
        ''' here has this contract: three strings in the order sContact, semail, SerialNumber, and
        ''' one string back. They differ only in operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The three values must stay in parameter order. They are all strings, so a swap of
            ' e-mail and serial number is neither caught here nor at compile time.
            Dim results() As Object = Me.Invoke("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's string unchanged. A Nothing result means the response held no
            ' value, not an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start. UserState in the completion event will be Nothing.
        ''' </summary>
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Delegates with Nothing so the lazy callback set-up stays in the four-argument
            ' overload.
            Me.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this request in ActivememoryManagerRegisterProductCompleted and in
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Reads the cached delegate without any lock, so two threads starting their first call
            ' together may each assign one. Both point at the same handler, so either works.
            If (Me.ActivememoryManagerRegisterProductOperationCompleted Is Nothing) Then
                ' Once assigned, the delegate is reused for every later register call on this
                ' instance.
                Me.ActivememoryManagerRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerRegisterProductOperationCompleted
            End If
            ' Completion is reported only through ActivememoryManagerRegisterProductCompleted.
            ' This callback is separate from the unregister one, so the two operations can be
            ' pending at the same time with their own events.
            Me.InvokeAsync("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when an ActivememoryManagerRegisterProduct request ends.
        ''' </summary>
        Private Sub OnActivememoryManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips all work when nobody listens, so the result of an unobserved request is simply
            ' lost.
            If (Not (Me.ActivememoryManagerRegisterProductCompletedEvent) Is Nothing) Then
                ' The cast matches what InvokeAsync supplies to its callbacks.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the four base values on in constructor order: results, error, cancelled,
                ' user state.
                RaiseEvent ActivememoryManagerRegisterProductCompleted(Me, New ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-string contract as ActivememoryManagerRegisterProduct, sent to the
        ''' NetworkVersionRegisterProduct operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NetworkVersionRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends the three strings as child elements named sContact, semail and SerialNumber,
            ' in that order, under the NetworkVersionRegisterProduct request element.
            Dim results() As Object = Me.Invoke("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Unboxes the single return value. A nil response comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start. Overlapping calls made this way cannot be told apart in the completion
        ''' event.
        ''' </summary>
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Delegates to the overload that manages the callback, with Nothing for userState.
            Me.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' The four-argument form every NetworkVersionRegisterProductAsync call ends up in.
        ''' </summary>
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' True only before the first asynchronous NetworkVersionRegisterProduct call on this
            ' instance.
            If (Me.NetworkVersionRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the cached delegate to the matching handler.
                Me.NetworkVersionRegisterProductOperationCompleted = AddressOf Me.OnNetworkVersionRegisterProductOperationCompleted
            End If
            ' Non-blocking. Completion is delivered later through the cached callback, never as a
            ' return value.
            Me.InvokeAsync("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.NetworkVersionRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base completion arguments for NetworkVersionRegisterProduct.
        ''' </summary>
        Private Sub OnNetworkVersionRegisterProductOperationCompleted(ByVal arg As Object)
            ' No handler means no event, and the outcome, including any error, is discarded.
            If (Not (Me.NetworkVersionRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the callback argument.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler, passing the four base values
                ' unchanged.
                RaiseEvent NetworkVersionRegisterProductCompleted(Me, New NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument is the SOAPAction header sent with this request, and the namespaces
        ''' fix where the request and response elements live. Changing either makes the messages
        ''' differ from what the service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call that posts to the current Url. Any change to Url made earlier applies
            ' here.
            Dim results() As Object = Me.Invoke("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Unboxes the reply string, which may be Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for CalendarViewPlusRegisterProduct.
        ''' </summary>
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Adds Nothing as userState and forwards.
            Me.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caller-supplied userState comes back in CalendarViewPlusRegisterProductCompleted.
        ''' </summary>
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is created lazily, once per instance.
            If (Me.CalendarViewPlusRegisterProductOperationCompleted Is Nothing) Then
                ' Binds to the CalendarViewPlusRegisterProduct handler, not the 10 variant's.
                Me.CalendarViewPlusRegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlusRegisterProductOperationCompleted
            End If
            ' Returns at once. The reply arrives through the cached callback.
            Me.InvokeAsync("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for CalendarViewPlusRegisterProduct requests.
        ''' </summary>
        Private Sub OnCalendarViewPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Raises nothing when no handler is attached.
            If (Not (Me.CalendarViewPlusRegisterProductCompletedEvent) Is Nothing) Then
                ' The base class supplies InvokeCompletedEventArgs, so this cast succeeds on the
                ' normal path.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards results, error, cancelled flag and user state to every handler.
                RaiseEvent CalendarViewPlusRegisterProductCompleted(Me, New CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' LanraTixRegisterProduct, LanraTix6RegisterProduct and
        ''' LanraTix10RegisterProduct are three distinct operations. A serial number reaches
        ''' only the operation that is called.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Calls LanraTixRegisterProduct only. The same serial number is not forwarded to the 6
            ' or 10 operations.
            Dim results() As Object = Me.Invoke("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Single string result, or Nothing when the response held no value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for LanraTixRegisterProduct.
        ''' </summary>
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full form with userState for matching and cancelling.
        ''' </summary>
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' First asynchronous call creates the callback.
            If (Me.LanraTixRegisterProductOperationCompleted Is Nothing) Then
                ' Bound to OnLanraTixRegisterProductOperationCompleted, so completions reach
                ' LanraTixRegisterProductCompleted only.
                Me.LanraTixRegisterProductOperationCompleted = AddressOf Me.OnLanraTixRegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTixRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for LanraTixRegisterProduct requests.
        ''' </summary>
        Private Sub OnLanraTixRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers before any work is done.
            If (Not (Me.LanraTixRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent LanraTixRegisterProductCompleted(Me, New LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for the LanraTix6 operation. It differs from the LanraTix and LanraTix10
        ''' actions only in the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks until the LanraTix6RegisterProduct reply arrives or Timeout passes.
            Dim results() As Object = Me.Invoke("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply string, possibly Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for LanraTix6RegisterProduct.
        ''' </summary>
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form for LanraTix6RegisterProduct.
        ''' </summary>
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.LanraTix6RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the LanraTix6 handler.
                Me.LanraTix6RegisterProductOperationCompleted = AddressOf Me.OnLanraTix6RegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix6RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for LanraTix6RegisterProduct requests.
        ''' </summary>
        Private Sub OnLanraTix6RegisterProductOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached.
            If (Not (Me.LanraTix6RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LanraTix6RegisterProductCompleted with the four base values.
                RaiseEvent LanraTix6RegisterProductCompleted(Me, New LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The wrapped-literal binding makes the request element HomePagePlusRegisterProduct, with
        ''' the three parameters as its children.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HomePagePlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to the HomePagePlusRegisterProduct operation.
            Dim results() As Object = Me.Invoke("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Single string result, or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for HomePagePlusRegisterProduct.
        ''' </summary>
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form, with userState.
        ''' </summary>
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.HomePagePlusRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the HomePagePlus handler.
                Me.HomePagePlusRegisterProductOperationCompleted = AddressOf Me.OnHomePagePlusRegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.HomePagePlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for HomePagePlusRegisterProduct requests.
        ''' </summary>
        Private Sub OnHomePagePlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.HomePagePlusRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the base values to every handler.
                RaiseEvent HomePagePlusRegisterProductCompleted(Me, New HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-string contract, sent to ACTMultiLaunchRegisterProduct. The operation name is
        ''' case-sensitive in both the string and the SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ACTMultiLaunchRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to ACTMultiLaunchRegisterProduct. The name string must match the
            ' method name letter for letter.
            Dim results() As Object = Me.Invoke("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for ACTMultiLaunchRegisterProduct.
        ''' </summary>
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.ACTMultiLaunchRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the ACTMultiLaunch handler.
                Me.ACTMultiLaunchRegisterProductOperationCompleted = AddressOf Me.OnACTMultiLaunchRegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ACTMultiLaunchRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ACTMultiLaunchRegisterProduct requests.
        ''' </summary>
        Private Sub OnACTMultiLaunchRegisterProductOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event.
            If (Not (Me.ACTMultiLaunchRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the unchanged base values.
                RaiseEvent ACTMultiLaunchRegisterProductCompleted(Me, New ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction and namespaces for TaskListPlusRegisterProduct, separate from those for
        ''' TaskListPlus10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to TaskListPlusRegisterProduct.
            Dim results() As Object = Me.Invoke("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for TaskListPlusRegisterProduct.
        ''' </summary>
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.TaskListPlusRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the TaskListPlus handler, not the TaskListPlus10 one.
                Me.TaskListPlusRegisterProductOperationCompleted = AddressOf Me.OnTaskListPlusRegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for TaskListPlusRegisterProduct requests.
        ''' </summary>
        Private Sub OnTaskListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.TaskListPlusRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent TaskListPlusRegisterProductCompleted(Me, New TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for TheAssociatorRegisterProduct. TheAssociator10RegisterProduct uses a
        ''' different one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociatorRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to TheAssociatorRegisterProduct.
            Dim results() As Object = Me.Invoke("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for TheAssociatorRegisterProduct.
        ''' </summary>
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.TheAssociatorRegisterProductOperationCompleted Is Nothing) Then
                ' Binds TheAssociator handler.
                Me.TheAssociatorRegisterProductOperationCompleted = AddressOf Me.OnTheAssociatorRegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociatorRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for TheAssociatorRegisterProduct requests.
        ''' </summary>
        Private Sub OnTheAssociatorRegisterProductOperationCompleted(ByVal arg As Object)
            ' Does nothing without subscribers.
            If (Not (Me.TheAssociatorRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values.
                RaiseEvent TheAssociatorRegisterProductCompleted(Me, New TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-string contract as the other register operations, sent to
        ''' ResearchAssistantRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResearchAssistantRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to ResearchAssistantRegisterProduct.
            Dim results() As Object = Me.Invoke("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for ResearchAssistantRegisterProduct.
        ''' </summary>
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.ResearchAssistantRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the ResearchAssistant handler.
                Me.ResearchAssistantRegisterProductOperationCompleted = AddressOf Me.OnResearchAssistantRegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ResearchAssistantRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ResearchAssistantRegisterProduct requests.
        ''' </summary>
        Private Sub OnResearchAssistantRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.ResearchAssistantRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent ResearchAssistantRegisterProductCompleted(Me, New ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for OpportunityListPlusRegisterProduct, distinct from the
        ''' OpportunityListPlus10 action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to OpportunityListPlusRegisterProduct.
            Dim results() As Object = Me.Invoke("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for OpportunityListPlusRegisterProduct.
        ''' </summary>
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.OpportunityListPlusRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the OpportunityListPlus handler.
                Me.OpportunityListPlusRegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlusRegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for OpportunityListPlusRegisterProduct requests.
        ''' </summary>
        Private Sub OnOpportunityListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event.
            If (Not (Me.OpportunityListPlusRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values.
                RaiseEvent OpportunityListPlusRegisterProductCompleted(Me, New OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-string contract, sent to EmailTemplateButtonRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailTemplateButtonRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to EmailTemplateButtonRegisterProduct.
            Dim results() As Object = Me.Invoke("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for EmailTemplateButtonRegisterProduct.
        ''' </summary>
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.EmailTemplateButtonRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the EmailTemplateButton handler.
                Me.EmailTemplateButtonRegisterProductOperationCompleted = AddressOf Me.OnEmailTemplateButtonRegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.EmailTemplateButtonRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for EmailTemplateButtonRegisterProduct requests.
        ''' </summary>
        Private Sub OnEmailTemplateButtonRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.EmailTemplateButtonRegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent EmailTemplateButtonRegisterProductCompleted(Me, New EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operations with 10 in their names are separate service operations, not overloads.
        ''' Calling the name without 10 sends a different SOAPAction to a different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to GallanexToolkit10RegisterProduct.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for GallanexToolkit10RegisterProduct.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.GallanexToolkit10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the GallanexToolkit10 handler.
                Me.GallanexToolkit10RegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for GallanexToolkit10RegisterProduct requests.
        ''' </summary>
        Private Sub OnGallanexToolkit10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Does nothing without subscribers.
            If (Not (Me.GallanexToolkit10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values.
                RaiseEvent GallanexToolkit10RegisterProductCompleted(Me, New GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for TaskListPlus10RegisterProduct. Calling TaskListPlusRegisterProduct
        ''' instead reaches a different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to TaskListPlus10RegisterProduct.
            Dim results() As Object = Me.Invoke("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for TaskListPlus10RegisterProduct.
        ''' </summary>
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.TaskListPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the TaskListPlus10 handler.
                Me.TaskListPlus10RegisterProductOperationCompleted = AddressOf Me.OnTaskListPlus10RegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for TaskListPlus10RegisterProduct requests.
        ''' </summary>
        Private Sub OnTaskListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.TaskListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent TaskListPlus10RegisterProductCompleted(Me, New TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for CalendarViewPlus10RegisterProduct, separate from the CalendarViewPlus
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to CalendarViewPlus10RegisterProduct.
            Dim results() As Object = Me.Invoke("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for CalendarViewPlus10RegisterProduct.
        ''' </summary>
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.CalendarViewPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the CalendarViewPlus10 handler.
                Me.CalendarViewPlus10RegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlus10RegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for CalendarViewPlus10RegisterProduct requests.
        ''' </summary>
        Private Sub OnCalendarViewPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event.
            If (Not (Me.CalendarViewPlus10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values.
                RaiseEvent CalendarViewPlus10RegisterProductCompleted(Me, New CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for OpportunityListPlus10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to OpportunityListPlus10RegisterProduct.
            Dim results() As Object = Me.Invoke("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for OpportunityListPlus10RegisterProduct.
        ''' </summary>
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.OpportunityListPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the OpportunityListPlus10 handler.
                Me.OpportunityListPlus10RegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlus10RegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for OpportunityListPlus10RegisterProduct requests.
        ''' </summary>
        Private Sub OnOpportunityListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.OpportunityListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent OpportunityListPlus10RegisterProductCompleted(Me, New OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for LanraTix10RegisterProduct, the third distinct LanraTix register action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to LanraTix10RegisterProduct.
            Dim results() As Object = Me.Invoke("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for LanraTix10RegisterProduct.
        ''' </summary>
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.LanraTix10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the LanraTix10 handler.
                Me.LanraTix10RegisterProductOperationCompleted = AddressOf Me.OnLanraTix10RegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for LanraTix10RegisterProduct requests.
        ''' </summary>
        Private Sub OnLanraTix10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Does nothing without subscribers.
            If (Not (Me.LanraTix10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values.
                RaiseEvent LanraTix10RegisterProductCompleted(Me, New LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction for TheAssociator10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociator10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to TheAssociator10RegisterProduct.
            Dim results() As Object = Me.Invoke("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for TheAssociator10RegisterProduct.
        ''' </summary>
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form.
        ''' </summary>
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only on first use.
            If (Me.TheAssociator10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds TheAssociator10 handler.
                Me.TheAssociator10RegisterProductOperationCompleted = AddressOf Me.OnTheAssociator10RegisterProductOperationCompleted
            End If
            ' Non-blocking start of the request.
            Me.InvokeAsync("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociator10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for TheAssociator10RegisterProduct requests.
        ''' </summary>
        Private Sub OnTheAssociator10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers first.
            If (Not (Me.TheAssociator10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event for every attached handler.
                RaiseEvent TheAssociator10RegisterProductCompleted(Me, New TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-string contract as the other RegisterProduct operations, sent to
        ''' ProjectManager10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProjectManager10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking request to ProjectManager10RegisterProduct, sent to whatever Url holds at
            ' the moment of the call.
            Dim results() As Object = Me.Invoke("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply string or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Stateless start for ProjectManager10RegisterProduct.
        ''' </summary>
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as user state.
            Me.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full asynchronous form, with userState for matching and cancelling.
        ''' </summary>
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the callback only the first time.
            If (Me.ProjectManager10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the ProjectManager10 handler.
                Me.ProjectManager10RegisterProductOperationCompleted = AddressOf Me.OnProjectManager10RegisterProductOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ProjectManager10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ProjectManager10RegisterProduct requests.
        ''' </summary>
        Private Sub OnProjectManager10RegisterProductOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event, and the reply is dropped.
            If (Not (Me.ProjectManager10RegisterProductCompletedEvent) Is Nothing) Then
                ' Typed view of the base arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four base values to every attached handler.
                RaiseEvent ProjectManager10RegisterProductCompleted(Me, New ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with this userState. Its completion event
        ''' then fires with Cancelled set to True. Shadows only re-exposes the base method with the
        ''' same behaviour.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes the key straight through. The base class finds the pending call started with
            ' this userState, so a call started through a stateless overload has Nothing as its
            ' key.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URI whose host is the text localhost, in any letter
        ''' case, on port 1024 or above. For example, localhost:8080 gives True. Localhost on the
        ''' default HTTP port 80 gives False, and so does a numeric loopback address on port 8080,
        ''' because the host is compared as text, not resolved.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and String.Empty return False before System.Uri sees them.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Nothing and empty input count as not local, so the constructor and the Url
                ' setter take their non-local branches.
                Return false
            End If
            ' Any other value must be an absolute URI. System.Uri throws UriFormatException for a
            ' relative or malformed string, and that exception can escape from the constructor or
            ' the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Both conditions held, so the URL counts as a local development endpoint for the
                ' credential rule.
                Return true
            End If
            ' Reached for any absolute URI with a port below 1024 or with a host other than
            ' localhost.
            Return false
        End Function
    End Class
    
End Namespace
