' Exposes the operations of a remote SOAP registration service as methods on a client proxy
' derived from SoapHttpClientProtocol. Each operation has a blocking function that sends its
' arguments through Invoke and returns the first result as a String. Each also has two Async
' overloads that pass the same argument array to InvokeAsync with a callback that is created once
' and then reused; that callback turns the completion into an event on this instance. The
' constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share one flag, so default credentials switched on
' automatically for a localhost endpoint are dropped when the URL moves elsewhere, unless the
' caller set them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZennoZa
    
    ''' <summary>
    ''' The binding name and namespace tie this proxy to one SOAP binding, and every operation's
    ''' SoapDocumentMethod attribute repeats that namespace for its action, request and response.
    ''' Moving the service to another namespace therefore means editing this attribute and all of
    ''' those attributes together. DebuggerStepThrough makes the debugger step over these members
    ''' rather than into them. The designer category "code" stops design-time tooling from opening
    ''' the class as a visual component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://registration.example/webservices/")>  _
    Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one completion callback field. The field stays Nothing until its
        ''' Async overload first runs, then holds a delegate that is reused for every later call of
        ''' that operation on this instance. This one points at
        ''' OnLanraTixGetEmailAddressOperationCompleted.
        ''' </summary>
        Private LanraTixGetEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for TrialRegistrationAsync. An instance used only through the blocking
        ''' functions never fills any of these fields, because only the Async overloads assign them.
        ''' </summary>
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActivememoryManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NetworkVersionRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for LanraTixRegisterProductAsync. It is kept apart from the LanraTix6 and
        ''' LanraTix10 callbacks below, so each of the three operations reports only through its own
        ''' event.
        ''' </summary>
        Private LanraTixRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTix6RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HomePagePlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ACTMultiLaunchRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TaskListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheAssociatorRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheLookupManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResearchAssistantRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpportunityListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EmailTemplateButtonRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Gallanex toolkit RunTime, Lite, Visual and plain operations each get their own
        ''' callback field. A completion for one of them is raised only on the event with the
        ''' matching name, never on a sibling's.
        ''' </summary>
        Private GallanexToolkit10RunTimeRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10LiteRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10VisualRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TaskListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpportunityListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTix10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheAssociator10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ProjectManager10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SocialNetworking10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Impact10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callbacks for ImpactV4 and ImpactV5 are separate fields even though both operations
        ''' register a product. Their argument lists differ (four values against eight), so they are
        ''' distinct calls on the server.
        ''' </summary>
        Private ImpactV4RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV5RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for UnRegisterProductAsync, the only operation here whose fourth argument is a
        ''' procedure prefix rather than a plugin mode.
        ''' </summary>
        Private UnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for ImpactV5GetFingerPrintAsync, which, like LanraTixGetEmailAddress, sends
        ''' only a serial number.
        ''' </summary>
        Private ImpactV5GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials counts as a caller's choice (True) or as the
        ''' automatic localhost choice made in the constructor (False). Only the Url setter reads
        ''' it. When it is False, moving from a local URL to a non-local one clears the credentials.
        ''' Once it is True, later URL changes leave the credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Runs the base constructor first, then applies the configured endpoint, then decides how
        ''' credentials follow that endpoint. The order matters, because the credential choice
        ''' depends on the URL that was just applied.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, not the base property
            ' directly. At this point useDefaultCredentialsSetExplicitly still has its default
            ' value of False. If the configured value is not an absolute URI, the System.Uri
            ' constructor inside IsLocalFileSystemWebService throws, and construction fails.
            Me.Url = My.MySettings.Default.Gallanex_Common_WebService_ZennoZa_WebRegistration
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed setter, which records the flag as True, the same as an
                ' explicit assignment by a caller.
                Me.UseDefaultCredentials = true
                ' Must come after the line above. It overwrites the True the setter just recorded,
                ' so these credentials count as automatic and the Url setter can later clear them.
                ' If the two lines were swapped, the flag would stay True and the credentials
                ' would follow the proxy to any later endpoint.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL sets the flag to True at once. From then on the Url
                ' setter never touches UseDefaultCredentials for this instance, even if a later
                ' URL is a localhost one.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows, not Overrides. The credential logic below runs only when the property
        ''' is reached through a variable typed as WebRegistration. Code that holds the instance as
        ''' SoapHttpClientProtocol sets the base Url directly and skips the reset.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current URL is local, the credentials were not
                ' set explicitly, and the new URL is not local. For example, moving from a
                ' localhost URI on port 8080 to a remote host turns the credentials off. Moving
                ' from one localhost port to another keeps them on. Because AndAlso stops at the
                ' first False, the new value is checked as a URI only when the first two tests
                ' pass. Otherwise it reaches the base setter without any check here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit, and later moves
                    ' back and forth between URLs would no longer be handled automatically.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is updated only after the test above, so the test compares the old
                ' and new values. If IsLocalFileSystemWebService throws on either value, this line
                ' is never reached and the URL stays as it was.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment made through this type also records
        ''' that the caller chose the value.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Set to True whatever value was assigned. Assigning False still counts as an
                ' explicit choice, and from then on the Url setter leaves credentials as they are.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised at most once per finished asynchronous call of the operation with
        ''' the same name, from its On…OperationCompleted handler. The blocking functions never
        ''' raise events. Whether a handler is present is checked when the call finishes, so a
        ''' handler attached after the Async call starts but before it finishes still receives the
        ''' result.
        ''' </summary>
        Public Event LanraTixGetEmailAddressCompleted As LanraTixGetEmailAddressCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for calls started through TrialRegistrationAsync. The blocking
        ''' TrialRegistration returns its string directly instead.
        ''' </summary>
        Public Event TrialRegistrationCompleted As TrialRegistrationCompletedEventHandler
        
        Public Event ActivememoryManagerRegisterProductCompleted As ActivememoryManagerRegisterProductCompletedEventHandler
        
        Public Event NetworkVersionRegisterProductCompleted As NetworkVersionRegisterProductCompletedEventHandler
        
        Public Event CalendarViewPlusRegisterProductCompleted As CalendarViewPlusRegisterProductCompletedEventHandler
        
        Public Event LanraTixRegisterProductCompleted As LanraTixRegisterProductCompletedEventHandler
        
        Public Event LanraTix6RegisterProductCompleted As LanraTix6RegisterProductCompletedEventHandler
        
        Public Event HomePagePlusRegisterProductCompleted As HomePagePlusRegisterProductCompletedEventHandler
        
        Public Event ACTMultiLaunchRegisterProductCompleted As ACTMultiLaunchRegisterProductCompletedEventHandler
        
        Public Event TaskListPlusRegisterProductCompleted As TaskListPlusRegisterProductCompletedEventHandler
        
        Public Event TheAssociatorRegisterProductCompleted As TheAssociatorRegisterProductCompletedEventHandler
        
        Public Event TheLookupManagerRegisterProductCompleted As TheLookupManagerRegisterProductCompletedEventHandler
        
        Public Event ResearchAssistantRegisterProductCompleted As ResearchAssistantRegisterProductCompletedEventHandler
        
        Public Event OpportunityListPlusRegisterProductCompleted As OpportunityListPlusRegisterProductCompletedEventHandler
        
        Public Event EmailTemplateButtonRegisterProductCompleted As EmailTemplateButtonRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10RunTimeRegisterProductCompleted As GallanexToolkit10RunTimeRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10LiteRegisterProductCompleted As GallanexToolkit10LiteRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10VisualRegisterProductCompleted As GallanexToolkit10VisualRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10RegisterProductCompleted As GallanexToolkit10RegisterProductCompletedEventHandler
        
        Public Event TaskListPlus10RegisterProductCompleted As TaskListPlus10RegisterProductCompletedEventHandler
        
        Public Event CalendarViewPlus10RegisterProductCompleted As CalendarViewPlus10RegisterProductCompletedEventHandler
        
        Public Event OpportunityListPlus10RegisterProductCompleted As OpportunityListPlus10RegisterProductCompletedEventHandler
        
        Public Event LanraTix10RegisterProductCompleted As LanraTix10RegisterProductCompletedEventHandler
        
        Public Event TheAssociator10RegisterProductCompleted As TheAssociator10RegisterProductCompletedEventHandler
        
        Public Event ProjectManager10RegisterProductCompleted As ProjectManager10RegisterProductCompletedEventHandler
        
        Public Event SocialNetworking10RegisterProductCompleted As SocialNetworking10RegisterProductCompletedEventHandler
        
        Public Event Impact10RegisterProductCompleted As Impact10RegisterProductCompletedEventHandler
        
        Public Event ImpactV4RegisterProductCompleted As ImpactV4RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Separate from ImpactV5GetFingerPrintCompleted. A handler attached here does not see
        ''' fingerprint lookups, even though both operations share the ImpactV5 prefix.
        ''' </summary>
        Public Event ImpactV5RegisterProductCompleted As ImpactV5RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised for UnRegisterProductAsync completions only. A registration and an unregistration
        ''' started at the same time report through different events.
        ''' </summary>
        Public Event UnRegisterProductCompleted As UnRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ImpactV5GetFingerPrintAsync finishes. It carries the InvokeAsync results
        ''' array, whose first element is the value the blocking ImpactV5GetFingerPrint would have
        ''' returned.
        ''' </summary>
        Public Event ImpactV5GetFingerPrintCompleted As ImpactV5GetFingerPrintCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixGetEmailAddress(ByVal SerialNumber As String) As String
            ' Invoke finds this function by the name string, reads the SoapDocumentMethod
            ' attribute above, writes each array value in order as a child element of the wrapped
            ' request, and blocks until a response or a fault arrives. The string must match the
            ' function's own name. A SOAP fault surfaces here as a SoapException, and a transport
            ' failure as a WebException.
            Dim results() As Object = Me.Invoke("LanraTixGetEmailAddress", New Object() {SerialNumber})
            ' With the Wrapped parameter style, the return value sits at index 0 of the results
            ' array. When the response element has no value, results(0) is Nothing, and CType
            ' gives Nothing to the caller rather than throwing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String)
            ' Forwards with Nothing as user state. The completion event therefore cannot tell this
            ' call apart from any other call started through this overload.
            Me.LanraTixGetEmailAddressAsync(SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is created only on the first asynchronous call. Later calls reuse the
            ' same field, so several outstanding LanraTixGetEmailAddress calls all finish through
            ' one handler, and only the user state tells them apart.
            If (Me.LanraTixGetEmailAddressOperationCompleted Is Nothing) Then
                Me.LanraTixGetEmailAddressOperationCompleted = AddressOf Me.OnLanraTixGetEmailAddressOperationCompleted
            End If
            ' InvokeAsync looks up the blocking LanraTixGetEmailAddress method by name to
            ' get its SOAP metadata. That method has to stay even if only the Async form is used.
            ' Pending calls are tracked by userState, so two calls outstanding at once need
            ' different userState objects. Nothing counts as one shared value.
            Me.InvokeAsync("LanraTixGetEmailAddress", New Object() {SerialNumber}, Me.LanraTixGetEmailAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a request started by LanraTixGetEmailAddressAsync finishes, whether it
        ''' succeeded, failed or was cancelled. arg is the InvokeCompletedEventArgs that InvokeAsync
        ''' hands to the SendOrPostCallback.
        ''' </summary>
        Private Sub OnLanraTixGetEmailAddressOperationCompleted(ByVal arg As Object)
            ' LanraTixGetEmailAddressCompletedEvent is the backing field VB creates for the
            ' event. If no handler is attached when the call finishes, the result is dropped, and
            ' so is any error. With the Async form, a failure is reported only to a subscribed
            ' handler.
            If (Not (Me.LanraTixGetEmailAddressCompletedEvent) Is Nothing) Then
                ' The cast succeeds because this handler is reachable only through the callback
                ' field passed to InvokeAsync, and InvokeAsync passes InvokeCompletedEventArgs to
                ' that callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, with Me as
                ' sender. Error is set when the call failed, so a handler should test it before
                ' relying on the results data.
                RaiseEvent LanraTixGetEmailAddressCompleted(Me, New LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' The array order must match the parameter list, because Invoke pairs values with the
            ' declared parameters by position. SKU goes at index 0, Email at 3, Country at 10 and
            ' ResellerID at 19, twenty values in all. Every parameter is a String, so swapping two
            ' entries still compiles but sends each value under the wrong element name.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' Returns index 0 of the results. A fault or network error never reaches this line,
            ' because Invoke throws first.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            ' Fills userState with Nothing and keeps the twenty values in the same order as the
            ' blocking call. Adding a field to the service means updating both Async overloads,
            ' the blocking function and all three argument arrays.
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' Created once per instance on the first TrialRegistrationAsync call, then shared by
            ' every later call of this operation.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' Sends the same twenty-element array as the blocking TrialRegistration. This must
            ' stay identical, because InvokeAsync reads parameter names from that function's
            ' signature. The userState given here comes back unchanged in the completion event.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            ' No handler attached means nothing is raised, and the result of this trial
            ' registration is not kept anywhere on the proxy.
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the full results array. The registration string is at
                ' position 0, the same value the blocking call would return.
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' sContact goes at index 0, semail at 1 and SerialNumber at 2. Because all three are
            ' Strings, swapping them compiles but sends the contact under the email element, or
            ' the reverse.
            Dim results() As Object = Me.Invoke("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' A SOAP fault from ActivememoryManagerRegisterProduct surfaces as an exception from
            ' Invoke, so this cast runs only on a successful response.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Convenience overload that supplies Nothing as userState. It starts the same request
            ' as the four-argument overload.
            Me.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is built lazily and then reused, so repeated ActivememoryManager
            ' registrations do not create a new delegate each time.
            If (Me.ActivememoryManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.ActivememoryManagerRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerRegisterProductOperationCompleted
            End If
            ' The operation name and argument order match the blocking function exactly.
            ' InvokeAsync returns at once, and the result arrives later through
            ' ActivememoryManagerRegisterProductCompleted.
            Me.InvokeAsync("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivememoryManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' A completion with no subscriber is discarded, including any registration failure.
            If (Not (Me.ActivememoryManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Me as sender, so a handler shared by several proxy instances can tell
                ' which one finished.
                RaiseEvent ActivememoryManagerRegisterProductCompleted(Me, New ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NetworkVersionRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' NetworkVersionRegisterProduct takes the same three strings in the same order as the
            ' other single-product registrations. Only the operation name decides which server
            ' operation runs.
            Dim results() As Object = Me.Invoke("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Index 0 holds the string the server returned. Nothing comes back as Nothing, not as
            ' an empty string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is set up once per instance. A second call made before the first
            ' finishes reuses the same delegate.
            If (Me.NetworkVersionRegisterProductOperationCompleted Is Nothing) Then
                Me.NetworkVersionRegisterProductOperationCompleted = AddressOf Me.OnNetworkVersionRegisterProductOperationCompleted
            End If
            ' Errors from this call do not throw here. They arrive later in the completion event's
            ' Error value.
            Me.InvokeAsync("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.NetworkVersionRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnNetworkVersionRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.NetworkVersionRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives cancellation through the Cancelled flag rather than as an
                ' exception.
                RaiseEvent NetworkVersionRegisterProductCompleted(Me, New NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Three values in the order sContact, semail, SerialNumber. Changing the order here
            ' without changing the parameter list silently mislabels the data sent to
            ' CalendarViewPlusRegisterProduct.
            Dim results() As Object = Me.Invoke("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState. A caller who needs to pair completions with
            ' requests should use the four-argument overload instead.
            Me.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.CalendarViewPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlusRegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlusRegisterProductOperationCompleted
            End If
            ' Starts the request and returns at once. The SendOrPostCallback is run through the
            ' synchronization context captured when the call started, so in a UI application the
            ' event fires on the thread that made the call.
            Me.InvokeAsync("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlusRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.CalendarViewPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached. The event args carry the results array,
                ' the error, the cancellation flag and the caller's user state.
                RaiseEvent CalendarViewPlusRegisterProductCompleted(Me, New CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is distinct from LanraTix6RegisterProduct and
        ''' LanraTix10RegisterProduct. Each of the three is its own operation on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sent under the operation name with no digit. The results come back only in the
            ' return value here, or only through LanraTixRegisterProductCompleted for the Async
            ' form.
            Dim results() As Object = Me.Invoke("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTixRegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTixRegisterProductOperationCompleted = AddressOf Me.OnLanraTixRegisterProductOperationCompleted
            End If
            ' Shares nothing with the LanraTix6 and LanraTix10 calls except the base protocol's
            ' settings, such as Url and credentials.
            Me.InvokeAsync("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTixRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTixRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.LanraTixRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for completions of LanraTixRegisterProductAsync. Handlers on the
                ' LanraTix6 or LanraTix10 events are not called.
                RaiseEvent LanraTixRegisterProductCompleted(Me, New LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The digit belongs to the operation name. Dropping it would address the
        ''' LanraTixRegisterProduct operation instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Argument layout matches the other single-product registrations: contact at 0, email
            ' at 1, serial at 2.
            Dim results() As Object = Me.Invoke("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTix6RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix6RegisterProductOperationCompleted = AddressOf Me.OnLanraTix6RegisterProductOperationCompleted
            End If
            ' Uses its own callback field, so completions of this operation cannot be raised on
            ' the plain LanraTix event.
            Me.InvokeAsync("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix6RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix6RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.LanraTix6RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The user state passed to LanraTix6RegisterProductAsync reappears here. This is
                ' the only link between a started call and its completion.
                RaiseEvent LanraTix6RegisterProductCompleted(Me, New LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HomePagePlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks the calling thread until HomePagePlusRegisterProduct answers or the base
            ' protocol's Timeout expires. A timeout surfaces as a WebException.
            Dim results() As Object = Me.Invoke("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.HomePagePlusRegisterProductOperationCompleted Is Nothing) Then
                Me.HomePagePlusRegisterProductOperationCompleted = AddressOf Me.OnHomePagePlusRegisterProductOperationCompleted
            End If
            ' The Async form keeps the calling thread free. The answer is delivered through
            ' HomePagePlusRegisterProductCompleted.
            Me.InvokeAsync("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.HomePagePlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnHomePagePlusRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.HomePagePlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array passed on here has the returned string at index 0.
                RaiseEvent HomePagePlusRegisterProductCompleted(Me, New HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ACTMultiLaunchRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke sends contact, email and serial under ACTMultiLaunchRegisterProduct's element
            ' names, which are taken from this function's parameter names.
            Dim results() As Object = Me.Invoke("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ACTMultiLaunchRegisterProductOperationCompleted Is Nothing) Then
                Me.ACTMultiLaunchRegisterProductOperationCompleted = AddressOf Me.OnACTMultiLaunchRegisterProductOperationCompleted
            End If
            ' Same three values as the blocking call, plus the callback and the caller's user
            ' state.
            Me.InvokeAsync("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ACTMultiLaunchRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnACTMultiLaunchRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ACTMultiLaunchRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed ACTMultiLaunch registration reaches the handler with Error set rather
                ' than as an exception.
                RaiseEvent ACTMultiLaunchRegisterProductCompleted(Me, New ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The TaskListPlus operation has no digit. TaskListPlus10RegisterProduct further down
            ' is a different server operation with the same arguments.
            Dim results() As Object = Me.Invoke("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TaskListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlusRegisterProductOperationCompleted = AddressOf Me.OnTaskListPlusRegisterProductOperationCompleted
            End If
            ' The userState given here must not be in use by another pending call on this proxy.
            Me.InvokeAsync("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.TaskListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for TaskListPlusRegisterProductAsync, never for the 10 variant.
                RaiseEvent TaskListPlusRegisterProductCompleted(Me, New TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociatorRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' TheAssociatorRegisterProduct and TheAssociator10RegisterProduct take identical
            ' arguments. The operation name is the only thing that routes the request.
            Dim results() As Object = Me.Invoke("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheAssociatorRegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociatorRegisterProductOperationCompleted = AddressOf Me.OnTheAssociatorRegisterProductOperationCompleted
            End If
            ' Completion comes back through the cached callback and then
            ' TheAssociatorRegisterProductCompleted.
            Me.InvokeAsync("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociatorRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociatorRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.TheAssociatorRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no subscriber, nothing is raised, so the outcome of this registration
                ' cannot be read later from the proxy.
                RaiseEvent TheAssociatorRegisterProductCompleted(Me, New TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheLookupManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheLookupManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call that returns the server's string for TheLookupManager. Faults throw
            ' instead of returning.
            Dim results() As Object = Me.Invoke("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheLookupManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheLookupManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.TheLookupManagerRegisterProductOperationCompleted = AddressOf Me.OnTheLookupManagerRegisterProductOperationCompleted
            End If
            ' The argument order must stay identical to the blocking function's parameter list.
            Me.InvokeAsync("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheLookupManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheLookupManagerRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.TheLookupManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Sender is this proxy instance. The args carry the results, the error, the cancel
                ' flag and the user state unchanged.
                RaiseEvent TheLookupManagerRegisterProductCompleted(Me, New TheLookupManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResearchAssistantRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Contact, email and serial in positions 0, 1 and 2, the same as every single-product
            ' registration in this class.
            Dim results() As Object = Me.Invoke("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ResearchAssistantRegisterProductOperationCompleted Is Nothing) Then
                Me.ResearchAssistantRegisterProductOperationCompleted = AddressOf Me.OnResearchAssistantRegisterProductOperationCompleted
            End If
            ' Returns before the server answers. ResearchAssistantRegisterProductCompleted fires
            ' when the response, a fault or a cancellation arrives.
            Me.InvokeAsync("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ResearchAssistantRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnResearchAssistantRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResearchAssistantRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error from a failed call reaches the handler here, not the code that called
                ' the Async overload.
                RaiseEvent ResearchAssistantRegisterProductCompleted(Me, New ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' OpportunityListPlusRegisterProduct and its 10 variant share a signature but map to
            ' different server operations.
            Dim results() As Object = Me.Invoke("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.OpportunityListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlusRegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlusRegisterProductOperationCompleted
            End If
            ' The callback field is shared by all pending calls of this operation, so the user
            ' state is what identifies each one.
            Me.InvokeAsync("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.OpportunityListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for OpportunityListPlusRegisterProductAsync. Completions of the 10
                ' variant go to their own event.
                RaiseEvent OpportunityListPlusRegisterProductCompleted(Me, New OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailTemplateButtonRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke matches these three values by position to sContact, semail and SerialNumber.
            Dim results() As Object = Me.Invoke("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.EmailTemplateButtonRegisterProductOperationCompleted Is Nothing) Then
                Me.EmailTemplateButtonRegisterProductOperationCompleted = AddressOf Me.OnEmailTemplateButtonRegisterProductOperationCompleted
            End If
            ' The completion result for EmailTemplateButton comes back only through its own event.
            Me.InvokeAsync("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.EmailTemplateButtonRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnEmailTemplateButtonRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.EmailTemplateButtonRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when the call was stopped through CancelAsync with the same
                ' user state.
                RaiseEvent EmailTemplateButtonRegisterProductCompleted(Me, New EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RunTimeRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RunTimeRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The RunTime, Lite, Visual and plain toolkit operations all take the same three
            ' strings. Choosing the wrong function sends a valid request to the wrong server
            ' operation.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RunTimeRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RunTimeRegisterProductOperationCompleted
            End If
            ' The argument array and operation name match GallanexToolkit10RunTimeRegisterProduct
            ' exactly.
            Me.InvokeAsync("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RunTimeRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GallanexToolkit10RunTimeRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for the RunTime operation. Handlers on the Lite, Visual or plain
                ' toolkit events are not called.
                RaiseEvent GallanexToolkit10RunTimeRegisterProductCompleted(Me, New GallanexToolkit10RunTimeRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10LiteRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10LiteRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Returns the server's string for the Lite operation. Nothing is passed through as
            ' Nothing.
            Dim results() As Object = Me.Invoke("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10LiteRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10LiteRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10LiteRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10LiteRegisterProductOperationCompleted
            End If
            ' Lite completions use their own cached callback, so they never mix with completions
            ' of the other toolkit operations.
            Me.InvokeAsync("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10LiteRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10LiteRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GallanexToolkit10LiteRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args carry the full results array, with the value at position 0.
                RaiseEvent GallanexToolkit10LiteRegisterProductCompleted(Me, New GallanexToolkit10LiteRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10VisualRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10VisualRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Visual toolkit registration with the same positions as its siblings: contact 0,
            ' email 1, serial 2.
            Dim results() As Object = Me.Invoke("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10VisualRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10VisualRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10VisualRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10VisualRegisterProductOperationCompleted
            End If
            ' Returns at once. The outcome is reported through
            ' GallanexToolkit10VisualRegisterProductCompleted.
            Me.InvokeAsync("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10VisualRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10VisualRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GallanexToolkit10VisualRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A subscriber must check Error before using the results array, because a failed
                ' call still raises this event.
                RaiseEvent GallanexToolkit10VisualRegisterProductCompleted(Me, New GallanexToolkit10VisualRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The plain toolkit operation, with no RunTime, Lite or Visual suffix in its name. It
            ' is a separate server operation from those three.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10RegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RegisterProductOperationCompleted
            End If
            ' Uses the same three-value array as the blocking call above.
            Me.InvokeAsync("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GallanexToolkit10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for completions of the plain toolkit operation.
                RaiseEvent GallanexToolkit10RegisterProductCompleted(Me, New GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The 10 variant of TaskListPlus. The digit is part of the operation name Invoke looks
            ' up.
            Dim results() As Object = Me.Invoke("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TaskListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlus10RegisterProductOperationCompleted = AddressOf Me.OnTaskListPlus10RegisterProductOperationCompleted
            End If
            ' Shares only the base protocol's Url, credentials and timeout with the TaskListPlus
            ' call without a digit.
            Me.InvokeAsync("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.TaskListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised for TaskListPlus10RegisterProductAsync completions only.
                RaiseEvent TaskListPlus10RegisterProductCompleted(Me, New TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The digit in CalendarViewPlus10RegisterProduct selects a different server operation
            ' from CalendarViewPlusRegisterProduct, even though the arguments are identical.
            Dim results() As Object = Me.Invoke("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.CalendarViewPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlus10RegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlus10RegisterProductOperationCompleted
            End If
            ' The completion arrives on the synchronization context captured when this call
            ' starts.
            Me.InvokeAsync("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.CalendarViewPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Not raised when nobody subscribes, so an unobserved failure is simply dropped.
                RaiseEvent CalendarViewPlus10RegisterProductCompleted(Me, New CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Returns index 0 of the Wrapped response for OpportunityListPlus10.
            Dim results() As Object = Me.Invoke("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.OpportunityListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlus10RegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlus10RegisterProductOperationCompleted
            End If
            ' The argument order must match the blocking function for InvokeAsync to label the
            ' values correctly.
            Me.InvokeAsync("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.OpportunityListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The user state from OpportunityListPlus10RegisterProductAsync comes back here
                ' unchanged.
                RaiseEvent OpportunityListPlus10RegisterProductCompleted(Me, New OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the 10 variant of LanraTix. Its results come back through
        ''' LanraTix10RegisterProductCompleted only.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sent under the 10 operation name. A fault from the server throws from Invoke and
            ' never reaches the cast.
            Dim results() As Object = Me.Invoke("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTix10RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix10RegisterProductOperationCompleted = AddressOf Me.OnLanraTix10RegisterProductOperationCompleted
            End If
            ' The result comes back through the LanraTix10 callback field and its own event, never
            ' through the plain or 6 variants.
            Me.InvokeAsync("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.LanraTix10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args carry the results, the error, the cancel flag and the user state
                ' exactly as InvokeAsync reported them.
                RaiseEvent LanraTix10RegisterProductCompleted(Me, New LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociator10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' TheAssociator10 takes the same three strings as TheAssociatorRegisterProduct. The
            ' digit routes the call.
            Dim results() As Object = Me.Invoke("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheAssociator10RegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociator10RegisterProductOperationCompleted = AddressOf Me.OnTheAssociator10RegisterProductOperationCompleted
            End If
            ' Completions share the TheAssociator10 callback field, which is created on the first
            ' call.
            Me.InvokeAsync("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociator10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociator10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.TheAssociator10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for the 10 variant's asynchronous calls.
                RaiseEvent TheAssociator10RegisterProductCompleted(Me, New TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProjectManager10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Contact, email and serial are sent in that order to ProjectManager10RegisterProduct.
            Dim results() As Object = Me.Invoke("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ProjectManager10RegisterProductOperationCompleted Is Nothing) Then
                Me.ProjectManager10RegisterProductOperationCompleted = AddressOf Me.OnProjectManager10RegisterProductOperationCompleted
            End If
            ' Returns before the response arrives. The event carries the outcome.
            Me.InvokeAsync("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ProjectManager10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnProjectManager10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ProjectManager10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Sender is Me, so one handler can serve several proxy instances and still tell
                ' them apart.
                RaiseEvent ProjectManager10RegisterProductCompleted(Me, New ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/SocialNetworking10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SocialNetworking10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking registration for SocialNetworking10. Transport errors surface as a
            ' WebException from Invoke.
            Dim results() As Object = Me.Invoke("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.SocialNetworking10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.SocialNetworking10RegisterProductOperationCompleted Is Nothing) Then
                Me.SocialNetworking10RegisterProductOperationCompleted = AddressOf Me.OnSocialNetworking10RegisterProductOperationCompleted
            End If
            ' Same array as the blocking call. The user state links this request to its completion
            ' event.
            Me.InvokeAsync("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SocialNetworking10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSocialNetworking10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.SocialNetworking10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached when the call finishes.
                RaiseEvent SocialNetworking10RegisterProductCompleted(Me, New SocialNetworking10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/Impact10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Impact10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Impact10RegisterProduct takes three values, unlike ImpactV4 (four) and ImpactV5
            ' (eight). Each is its own server operation.
            Dim results() As Object = Me.Invoke("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.Impact10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.Impact10RegisterProductOperationCompleted Is Nothing) Then
                Me.Impact10RegisterProductOperationCompleted = AddressOf Me.OnImpact10RegisterProductOperationCompleted
            End If
            ' Completion is reported through Impact10RegisterProductCompleted, separately from the
            ' V4 and V5 events.
            Me.InvokeAsync("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.Impact10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpact10RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.Impact10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failure arrives here with Error set. Nothing is thrown to the code that
                ' started the call.
                RaiseEvent Impact10RegisterProductCompleted(Me, New Impact10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV4RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV4RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String) As String
            ' Adds PluginMode at index 3 after contact, email and serial. Leaving it out of the
            ' array while keeping the parameter would mismatch the count Invoke expects.
            Dim results() As Object = Me.Invoke("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String)
            ' Forwards all four values plus a Nothing user state. The PluginMode position must
            ' match the four-value array in the full overload.
            Me.ImpactV4RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal userState As Object)
            If (Me.ImpactV4RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV4RegisterProductOperationCompleted = AddressOf Me.OnImpactV4RegisterProductOperationCompleted
            End If
            ' The same four values in the same order as ImpactV4RegisterProduct. The callback and
            ' user state follow the array.
            Me.InvokeAsync("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode}, Me.ImpactV4RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV4RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV4RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for ImpactV4 completions. A V5 or Impact10 handler does not see
                ' them.
                RaiseEvent ImpactV4RegisterProductCompleted(Me, New ImpactV4RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String) As String
            ' Eight values by position: contact 0, email 1, serial 2, PluginMode 3, fingerprint 4,
            ' hostName 5, hostEntry 6, hostGuid 7. All are Strings, so swapping hostName and
            ' hostGuid, for example, would compile and send each under the other's element.
            Dim results() As Object = Me.Invoke("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String)
            ' Passes the eight values through unchanged and adds Nothing as the user state.
            Me.ImpactV5RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal userState As Object)
            If (Me.ImpactV5RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV5RegisterProductOperationCompleted = AddressOf Me.OnImpactV5RegisterProductOperationCompleted
            End If
            ' The eight-element array must mirror ImpactV5RegisterProduct's parameter order
            ' exactly, because InvokeAsync labels values from that function's signature.
            Me.InvokeAsync("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid}, Me.ImpactV5RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV5RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array here has the registration string at index 0, the same value
                ' the blocking call returns.
                RaiseEvent ImpactV5RegisterProductCompleted(Me, New ImpactV5RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String) As String
            ' ProductProcedurePrefix is the fourth value, at index 3, after contact, email and
            ' serial. One operation serves unregistration for any product, so this prefix is the
            ' only product-specific input.
            Dim results() As Object = Me.Invoke("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductProcedurePrefix})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String)
            ' Forwards the four values with Nothing as the user state.
            Me.UnRegisterProductAsync(sContact, semail, SerialNumber, ProductProcedurePrefix, Nothing)
        End Sub
        
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String, ByVal userState As Object)
            If (Me.UnRegisterProductOperationCompleted Is Nothing) Then
                Me.UnRegisterProductOperationCompleted = AddressOf Me.OnUnRegisterProductOperationCompleted
            End If
            ' The same four-value array as the blocking UnRegisterProduct. Its outcome arrives
            ' only through UnRegisterProductCompleted.
            Me.InvokeAsync("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductProcedurePrefix}, Me.UnRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for UnRegisterProductAsync. Registration events are not raised for
                ' unregistration calls.
                RaiseEvent UnRegisterProductCompleted(Me, New UnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5GetFingerPrint(ByVal SerialNumber As String) As String
            ' Sends only the serial number and returns the server's string for
            ' ImpactV5GetFingerPrint at index 0 of the results.
            Dim results() As Object = Me.Invoke("ImpactV5GetFingerPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String)
            ' Starts the lookup with Nothing as the user state.
            Me.ImpactV5GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV5GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV5GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV5GetFingerPrintOperationCompleted
            End If
            ' A single-element array, matching the blocking function's one parameter.
            Me.InvokeAsync("ImpactV5GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV5GetFingerPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5GetFingerPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV5GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned fingerprint string is at position 0 of the results passed to the
                ' handler. If Error is set, the results must not be relied on.
                RaiseEvent ImpactV5GetFingerPrintCompleted(Me, New ImpactV5GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base protocol's cancellation for the pending call registered under the
        ''' same userState passed to an Async overload. The cancelled call still completes through
        ''' its event, with the Cancelled flag set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL counts as a localhost endpoint for the credential handling in the
        ''' constructor and the Url setter. A Nothing URL gives False without building a Uri.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The System.Uri constructor throws UriFormatException for a relative or malformed
            ' string. That exception goes back to the constructor or the Url setter, because
            ' nothing here catches it.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every URL that fails either test lands here, including remote hosts and localhost
            ' URIs on ports below 1024.
            Return false
        End Function
    End Class
    
End Namespace
