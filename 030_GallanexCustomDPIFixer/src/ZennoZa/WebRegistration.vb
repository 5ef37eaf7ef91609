Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZennoZa
    
    ''' <summary>
    ''' WebServiceBinding names the SOAP binding WebRegistrationSoap and its namespace, which every
    ''' SoapDocumentMethod attribute below repeats for its request and response elements.
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' DesignerCategory("code") makes the IDE open the class in the code editor rather than a
    ''' designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://registration.example/webservices/")>  _
    Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for LanraTixGetEmailAddressAsync. It stays Nothing until the first
        ''' async call of that operation, then holds one delegate that is reused for every later
        ''' call on this instance.
        ''' </summary>
        Private LanraTixGetEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for TrialRegistrationAsync, filled on its first use like the other
        ''' OperationCompleted fields.
        ''' </summary>
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for the unregister operation; it is kept apart from the register callback
        ''' below so each completion reaches its own event.
        ''' </summary>
        Private ActivememoryManagerUnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for the register counterpart of the unregister operation above.
        ''' </summary>
        Private ActivememoryManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each of the following OperationCompleted fields pairs with exactly one Async method and
        ''' one On...OperationCompleted handler of the same stem.
        ''' </summary>
        Private NetworkVersionRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTixRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Distinct from the LanraTixRegisterProduct slot, so completions of the two operations
        ''' never cross over.
        ''' </summary>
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
        ''' The four GallanexToolkit10 slots each serve a separate operation even though the request
        ''' shapes match.
        ''' </summary>
        Private GallanexToolkit10RunTimeRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10LiteRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10VisualRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TaskListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpportunityListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Third LanraTix-family slot, alongside LanraTixRegisterProduct and
        ''' LanraTix6RegisterProduct.
        ''' </summary>
        Private LanraTix10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheAssociator10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ProjectManager10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SocialNetworking10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Impact10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for the only register operation here that carries a fourth request value,
        ''' PluginMode.
        ''' </summary>
        Private ImpactV4RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself turned default credentials on for a local
        ''' endpoint. It becomes True when the constructor saw a non-local URL, or when anything
        ''' assigns UseDefaultCredentials through this class. The Url setter reads it to decide
        ''' whether it may switch default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds the proxy against the configured endpoint and settles the credential flag from
        ''' that URL.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter. Its reset branch needs the
            ' previous base URL to be a localhost one, which it is not yet, so the value is simply
            ' stored.
            Me.Url = My.MySettings.Default.Gallanex_Custom_DPIFixer_com_zennoza_www_WebRegistration
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing property, whose setter also sets the
                ' flag to True.
                Me.UseDefaultCredentials = true
                ' Must come after the line above. It overwrites the True left by that setter,
                ' marking the credentials as implicit so a later move to a remote URL can turn
                ' them off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the flag is set even though no caller chose a value, so
                ' the Url setter will never change UseDefaultCredentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property only for references typed as WebRegistration. Code
        ''' holding the proxy as SoapHttpClientProtocol reaches the base Url directly and skips the
        ''' credential logic in the setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase so the flag is not set to True. A later move back to a
                    ' local URL therefore leaves credentials off, since the constructor is the
                    ' only place that turns them on implicitly.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check must see the old
                ' URL through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that every assignment made through this class is recorded as an explicit
        ''' choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment counts, including False. After it, the Url setter no longer
                ' overrides the caller's choice.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' This event is raised only for calls started with LanraTixGetEmailAddressAsync.
        ''' The blocking Function never raises it.
        ''' </summary>
        Public Event LanraTixGetEmailAddressCompleted As LanraTixGetEmailAddressCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a TrialRegistrationAsync call finishes, fails or is cancelled. The handler
        ''' receives the same userState that was passed to the Async call.
        ''' </summary>
        Public Event TrialRegistrationCompleted As TrialRegistrationCompletedEventHandler
        
        ''' <summary>
        ''' Raised for completions of ActivememoryManagerUnRegisterProductAsync only. Its register
        ''' counterpart has its own event below.
        ''' </summary>
        Public Event ActivememoryManagerUnRegisterProductCompleted As ActivememoryManagerUnRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Handlers attached here see only completions of ActivememoryManagerRegisterProductAsync,
        ''' never those of the unregister operation.
        ''' </summary>
        Public Event ActivememoryManagerRegisterProductCompleted As ActivememoryManagerRegisterProductCompletedEventHandler
        
        Public Event NetworkVersionRegisterProductCompleted As NetworkVersionRegisterProductCompletedEventHandler
        
        Public Event CalendarViewPlusRegisterProductCompleted As CalendarViewPlusRegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Event for LanraTixRegisterProductAsync completions. The LanraTix6 and LanraTix10
        ''' operations report through their own events.
        ''' </summary>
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
        
        ''' <summary>
        ''' Each GallanexToolkit10 variant raises a separate event, so a caller that starts several
        ''' of them must attach to each one it awaits.
        ''' </summary>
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
        
        ''' <summary>
        ''' Completion event for ImpactV4RegisterProductAsync, the operation that also sends
        ''' PluginMode.
        ''' </summary>
        Public Event ImpactV4RegisterProductCompleted As ImpactV4RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' The first attribute argument is the SOAPAction header sent with the request. Literal use
        ''' with the Wrapped parameter style makes the body one LanraTixGetEmailAddress element in
        ''' the service namespace with a SerialNumber child, so renaming the VB parameter changes
        ''' the element name the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixGetEmailAddress(ByVal SerialNumber As String) As String
            ' Invoke blocks until the response arrives and serializes the array in the order of
            ' this Function's parameters. It throws on a SOAP fault or transport error instead of
            ' returning. On success, results(0) holds the response's return element.
            Dim results() As Object = Me.Invoke("LanraTixGetEmailAddress", New Object() {SerialNumber})
            ' If the return element is absent or nil, results(0) is Nothing and CType passes
            ' Nothing through without throwing, so callers should test for it.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so a handler cannot tell this
        ''' call apart by UserState from other calls started the same way.
        ''' </summary>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String)
            Me.LanraTixGetEmailAddressAsync(SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is created once per proxy instance and cached. Repeated async calls
            ' reuse the same SendOrPostCallback instead of allocating a new one each time.
            If (Me.LanraTixGetEmailAddressOperationCompleted Is Nothing) Then
                Me.LanraTixGetEmailAddressOperationCompleted = AddressOf Me.OnLanraTixGetEmailAddressOperationCompleted
            End If
            ' InvokeAsync returns immediately. When the exchange ends, the base class hands an
            ' InvokeCompletedEventArgs to the cached callback through the synchronization context
            ' that was current when this line ran, so a call started on a UI thread completes on
            ' that thread.
            Me.InvokeAsync("LanraTixGetEmailAddress", New Object() {SerialNumber}, Me.LanraTixGetEmailAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because SendOrPostCallback has a single Object parameter. The cast below
        ''' depends on the base class passing InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnLanraTixGetEmailAddressOperationCompleted(ByVal arg As Object)
            ' LanraTixGetEmailAddressCompletedEvent is the hidden delegate field VB creates for
            ' the event. With no handler attached, the completion, including any error, is not
            ' reported anywhere.
            If (Not (Me.LanraTixGetEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array, Error, Cancelled flag and UserState are passed into the
                ' operation's own args type. A failed or cancelled call still raises the event,
                ' with Error or Cancelled carrying the outcome.
                RaiseEvent LanraTixGetEmailAddressCompleted(Me, New LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Twenty string parameters become twenty child elements of the TrialRegistration wrapper
        ''' in declaration order. Element names are the parameter names exactly, so their casing is
        ''' part of the contract with the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' Invoke maps array positions to this Function's parameters. Swapping Contact and
            ' Email in the array, without changing the signature, would send the email address
            ' under the Contact element and the contact under Email.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' The service's reply comes back as a single string in results(0). Any further
            ' structure inside it is left to the caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all twenty values unchanged and adds Nothing as userState.
        ''' </summary>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState parameter comes last, after the twenty request values, and is never sent
        ''' to the service; it only travels back in the completion.
        ''' </summary>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' Same lazy callback creation as for the other operations, tied to
            ' TrialRegistrationOperationCompleted.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' The array here must stay in the same order as the array in the blocking
            ' TrialRegistration, because both are matched by position against the same parameter
            ' list.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            ' Without a TrialRegistrationCompleted handler the callback does nothing, and a result
            ' or error from an async trial registration is lost.
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments receive the whole Results array, not just the first element,
                ' along with the error, cancel flag and state.
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-element request shape as ActivememoryManagerRegisterProduct below. Only the
        ''' SOAPAction and the wrapper element name tell the service whether to unregister or
        ''' register.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerUnRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerUnRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The request carries sContact, semail and SerialNumber as elements with exactly those
            ' names, lower-case semail included.
            Dim results() As Object = Me.Invoke("ActivememoryManagerUnRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The reply string is returned as is. Its meaning for success or failure is decided by
            ' the caller.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActivememoryManagerUnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Starts the unregister call with no userState. It reports through
            ' ActivememoryManagerUnRegisterProductCompleted, not the register event.
            Me.ActivememoryManagerUnRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ActivememoryManagerUnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ActivememoryManagerUnRegisterProductOperationCompleted Is Nothing) Then
                ' The handler bound here raises only the unregister event, so wiring it to the
                ' register handler would misreport completions.
                Me.ActivememoryManagerUnRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerUnRegisterProductOperationCompleted
            End If
            ' Returns before the service has answered. The outcome arrives later through the
            ' cached callback.
            Me.InvokeAsync("ActivememoryManagerUnRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerUnRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivememoryManagerUnRegisterProductOperationCompleted(ByVal arg As Object)
            ' The completion is delivered only when at least one handler is attached to the
            ' unregister event.
            If (Not (Me.ActivememoryManagerUnRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the unregister-specific args type from the base class's completion data.
                RaiseEvent ActivememoryManagerUnRegisterProductCompleted(Me, New ActivememoryManagerUnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Register counterpart of the unregister operation above, with an identical parameter
        ''' list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call. A SOAP fault from the server surfaces here as an exception rather
            ' than as a returned string.
            Dim results() As Object = Me.Invoke("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Passing Nothing as userState is fine when only one call of this operation is
            ' outstanding at a time.
            Me.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ActivememoryManagerRegisterProductOperationCompleted Is Nothing) Then
                ' Delegate creation happens on the first call from the calling thread; later calls
                ' only read the field.
                Me.ActivememoryManagerRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerRegisterProductOperationCompleted
            End If
            ' The state object passed in comes back unchanged in the completed event's arguments.
            Me.InvokeAsync("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivememoryManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' The VB event backing field is tested directly, because RaiseEvent does not report
            ' whether anyone was listening.
            If (Not (Me.ActivememoryManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive this proxy as sender, so one handler can serve several proxy
                ' instances.
                RaiseEvent ActivememoryManagerRegisterProductCompleted(Me, New ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOAPAction and wrapper element are both NetworkVersionRegisterProduct, matching the
        ''' operation name string used in the Invoke calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NetworkVersionRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string passed to Invoke must stay identical to this Function's name, or the base
            ' class cannot find the method metadata for the call.
            Dim results() As Object = Me.Invoke("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards the three request values and Nothing.
            Me.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.NetworkVersionRegisterProductOperationCompleted Is Nothing) Then
                ' Delegate cached per instance and created on first use.
                Me.NetworkVersionRegisterProductOperationCompleted = AddressOf Me.OnNetworkVersionRegisterProductOperationCompleted
            End If
            ' The same operation name string appears here for the asynchronous path.
            Me.InvokeAsync("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.NetworkVersionRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnNetworkVersionRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips the cast and allocation when nothing is listening.
            If (Not (Me.NetworkVersionRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion data goes into the NetworkVersion args type and out through its
                ' event.
                RaiseEvent NetworkVersionRegisterProductCompleted(Me, New NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Request is a CalendarViewPlusRegisterProduct element carrying sContact, semail and
        ''' SerialNumber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Example: CalendarViewPlusRegisterProduct("A", "b@example", "S1") sends three
            ' elements with those values in that order and blocks until the reply.
            Dim results() As Object = Me.Invoke("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload; any pending call of this operation started with Nothing shares
            ' the same UserState.
            Me.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.CalendarViewPlusRegisterProductOperationCompleted Is Nothing) Then
                ' The first async call binds the callback; later calls skip this branch.
                Me.CalendarViewPlusRegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlusRegisterProductOperationCompleted
            End If
            ' The call is queued with the caller's userState, which CancelAsync can later use to
            ' target it.
            Me.InvokeAsync("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Checked on the thread the completion was posted to, which for a UI caller is the UI
            ' thread.
            If (Not (Me.CalendarViewPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args keep the base class's Cancelled value, so a call stopped with
                ' CancelAsync is reported with that flag set.
                RaiseEvent CalendarViewPlusRegisterProductCompleted(Me, New CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First of three LanraTix register operations here; this one uses the
        ''' LanraTixRegisterProduct SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The operation name in this call must differ from the LanraTix6 and LanraTix10 names,
            ' because the service dispatches on it.
            Dim results() As Object = Me.Invoke("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the single reply string for the registration attempt.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Starts the asynchronous register call with no correlation state.
            Me.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTixRegisterProductOperationCompleted Is Nothing) Then
                ' Bound only to the handler for this operation, not to the LanraTix6 or LanraTix10
                ' handlers.
                Me.LanraTixRegisterProductOperationCompleted = AddressOf Me.OnLanraTixRegisterProductOperationCompleted
            End If
            ' The three values are sent under the same element names as in the blocking call.
            Me.InvokeAsync("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTixRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTixRegisterProductOperationCompleted(ByVal arg As Object)
            ' Only handlers on LanraTixRegisterProductCompleted are reached from here.
            If (Not (Me.LanraTixRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion data is forwarded unchanged into this operation's args type.
                RaiseEvent LanraTixRegisterProductCompleted(Me, New LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation is separate from LanraTixRegisterProduct above, even though the
        ''' request shape is the same.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Same request layout as LanraTixRegisterProduct, but the operation name selects a
            ' different server method.
            Dim results() As Object = Me.Invoke("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' As elsewhere, a nil or missing return element yields Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Overload without userState for callers that track only one pending call.
            Me.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTix6RegisterProductOperationCompleted Is Nothing) Then
                ' Lazy, per-instance creation of the LanraTix6 completion delegate.
                Me.LanraTix6RegisterProductOperationCompleted = AddressOf Me.OnLanraTix6RegisterProductOperationCompleted
            End If
            ' Uses the LanraTix6 operation name, which must match both the Function name and the
            ' SOAPAction's final segment.
            Me.InvokeAsync("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix6RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix6RegisterProductOperationCompleted(ByVal arg As Object)
            ' A completion with no attached handler ends here.
            If (Not (Me.LanraTix6RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises only the LanraTix6 event, keeping it separate from the other LanraTix
                ' operations.
                RaiseEvent LanraTix6RegisterProductCompleted(Me, New LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped request for HomePagePlusRegisterProduct with the usual three
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HomePagePlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call. Exceptions from transport or SOAP faults pass straight to the caller.
            Dim results() As Object = Me.Invoke("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Delegates to the four-argument overload with a Nothing state.
            Me.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.HomePagePlusRegisterProductOperationCompleted Is Nothing) Then
                ' First-use initialisation of the HomePagePlus completion delegate.
                Me.HomePagePlusRegisterProductOperationCompleted = AddressOf Me.OnHomePagePlusRegisterProductOperationCompleted
            End If
            ' The proxy may hold several calls in flight at once, each with its own userState.
            Me.InvokeAsync("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.HomePagePlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnHomePagePlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped when no HomePagePlusRegisterProductCompleted handler exists.
            If (Not (Me.HomePagePlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in the HomePagePlus args type before raising.
                RaiseEvent HomePagePlusRegisterProductCompleted(Me, New HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Request wrapper element and SOAPAction are both named ACTMultiLaunchRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ACTMultiLaunchRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends sContact, semail and SerialNumber and waits for the reply.
            Dim results() As Object = Me.Invoke("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state convenience overload.
            Me.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ACTMultiLaunchRegisterProductOperationCompleted Is Nothing) Then
                ' Cached so the callback delegate is allocated only once per proxy.
                Me.ACTMultiLaunchRegisterProductOperationCompleted = AddressOf Me.OnACTMultiLaunchRegisterProductOperationCompleted
            End If
            ' Completion is reported through ACTMultiLaunchRegisterProductCompleted.
            Me.InvokeAsync("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ACTMultiLaunchRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnACTMultiLaunchRegisterProductOperationCompleted(ByVal arg As Object)
            ' Early exit when nothing listens.
            If (Not (Me.ACTMultiLaunchRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes results, error, cancel flag and state on to handlers.
                RaiseEvent ACTMultiLaunchRegisterProductCompleted(Me, New ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TaskListPlus register operation. A separate TaskListPlus10 operation exists further down
        ''' with its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string selects TaskListPlusRegisterProduct, not the TaskListPlus10 variant.
            Dim results() As Object = Me.Invoke("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Starts the call without a userState.
            Me.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TaskListPlusRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the TaskListPlus completion handler on first use.
                Me.TaskListPlusRegisterProductOperationCompleted = AddressOf Me.OnTaskListPlusRegisterProductOperationCompleted
            End If
            ' Asynchronous send of the same three values as the blocking form.
            Me.InvokeAsync("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' No handler means no notification for this completion.
            If (Not (Me.TaskListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises TaskListPlusRegisterProductCompleted with the completion data.
                RaiseEvent TaskListPlusRegisterProductCompleted(Me, New TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TheAssociator register operation, distinct from TheAssociator10RegisterProduct below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociatorRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks on the TheAssociatorRegisterProduct exchange and returns its reply string.
            Dim results() As Object = Me.Invoke("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with a Nothing state.
            Me.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheAssociatorRegisterProductOperationCompleted Is Nothing) Then
                ' Creates the TheAssociator completion delegate once.
                Me.TheAssociatorRegisterProductOperationCompleted = AddressOf Me.OnTheAssociatorRegisterProductOperationCompleted
            End If
            ' Returns before the reply arrives.
            Me.InvokeAsync("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociatorRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociatorRegisterProductOperationCompleted(ByVal arg As Object)
            ' Reaches handlers only if some are attached.
            If (Not (Me.TheAssociatorRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports completion through TheAssociatorRegisterProductCompleted.
                RaiseEvent TheAssociatorRegisterProductCompleted(Me, New TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TheLookupManager register operation with the standard three-element request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheLookupManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheLookupManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Synchronous exchange named TheLookupManagerRegisterProduct.
            Dim results() As Object = Me.Invoke("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.TheLookupManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheLookupManagerRegisterProductOperationCompleted Is Nothing) Then
                ' Caches the TheLookupManager completion delegate.
                Me.TheLookupManagerRegisterProductOperationCompleted = AddressOf Me.OnTheLookupManagerRegisterProductOperationCompleted
            End If
            ' Starts the exchange in the background and keeps userState for the completion.
            Me.InvokeAsync("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheLookupManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheLookupManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a handler.
            If (Not (Me.TheLookupManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands completion data to TheLookupManagerRegisterProductCompleted handlers.
                RaiseEvent TheLookupManagerRegisterProductCompleted(Me, New TheLookupManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ResearchAssistant register operation; the request elements are sContact, semail and
        ''' SerialNumber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResearchAssistantRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call returning the first result.
            Dim results() As Object = Me.Invoke("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Starts without correlation state.
            Me.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ResearchAssistantRegisterProductOperationCompleted Is Nothing) Then
                ' First-use delegate binding for this operation.
                Me.ResearchAssistantRegisterProductOperationCompleted = AddressOf Me.OnResearchAssistantRegisterProductOperationCompleted
            End If
            ' The userState given here is what CancelAsync must receive to cancel this specific
            ' call.
            Me.InvokeAsync("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ResearchAssistantRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnResearchAssistantRegisterProductOperationCompleted(ByVal arg As Object)
            ' Exits quietly when no handler is attached.
            If (Not (Me.ResearchAssistantRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ResearchAssistantRegisterProductCompleted.
                RaiseEvent ResearchAssistantRegisterProductCompleted(Me, New ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OpportunityListPlus register operation, separate from
        ''' OpportunityListPlus10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Name string and Function name must stay in step, as with every operation here.
            Dim results() As Object = Me.Invoke("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Nothing-state overload.
            Me.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.OpportunityListPlusRegisterProductOperationCompleted Is Nothing) Then
                ' Lazily binds the OpportunityListPlus handler.
                Me.OpportunityListPlusRegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlusRegisterProductOperationCompleted
            End If
            ' Background send of the three request values.
            Me.InvokeAsync("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Only attached handlers are notified.
            If (Not (Me.OpportunityListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps and raises the OpportunityListPlus completion.
                RaiseEvent OpportunityListPlusRegisterProductCompleted(Me, New OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EmailTemplateButton register operation with the standard request layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailTemplateButtonRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends the three values and blocks for the reply.
            Dim results() As Object = Me.Invoke("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Convenience overload without state.
            Me.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.EmailTemplateButtonRegisterProductOperationCompleted Is Nothing) Then
                ' Binds the EmailTemplateButton completion delegate on first use.
                Me.EmailTemplateButtonRegisterProductOperationCompleted = AddressOf Me.OnEmailTemplateButtonRegisterProductOperationCompleted
            End If
            ' Asynchronous start; the completion arrives on the captured context.
            Me.InvokeAsync("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.EmailTemplateButtonRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnEmailTemplateButtonRegisterProductOperationCompleted(ByVal arg As Object)
            ' Dropped if no handler is attached.
            If (Not (Me.EmailTemplateButtonRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises EmailTemplateButtonRegisterProductCompleted.
                RaiseEvent EmailTemplateButtonRegisterProductCompleted(Me, New EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First of four GallanexToolkit10 operations. The RunTime, Lite, Visual and plain variants
        ''' differ only in SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RunTimeRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RunTimeRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Calls the RunTime variant. Passing a serial for another variant here still reaches
            ' only the RunTime server method.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload for the RunTime variant.
            Me.GallanexToolkit10RunTimeRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted Is Nothing) Then
                ' Caches the RunTime completion delegate.
                Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RunTimeRegisterProductOperationCompleted
            End If
            ' Starts the RunTime registration asynchronously.
            Me.InvokeAsync("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RunTimeRegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns at once when nothing listens.
            If (Not (Me.GallanexToolkit10RunTimeRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the RunTime-specific completed event.
                RaiseEvent GallanexToolkit10RunTimeRegisterProductCompleted(Me, New GallanexToolkit10RunTimeRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lite variant of the GallanexToolkit10 registration.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10LiteRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10LiteRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to GallanexToolkit10LiteRegisterProduct.
            Dim results() As Object = Me.Invoke("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState.
            Me.GallanexToolkit10LiteRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10LiteRegisterProductOperationCompleted Is Nothing) Then
                ' Lazy binding of the Lite completion delegate.
                Me.GallanexToolkit10LiteRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10LiteRegisterProductOperationCompleted
            End If
            ' Background send for the Lite variant.
            Me.InvokeAsync("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10LiteRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10LiteRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped without a handler.
            If (Not (Me.GallanexToolkit10LiteRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GallanexToolkit10LiteRegisterProductCompleted.
                RaiseEvent GallanexToolkit10LiteRegisterProductCompleted(Me, New GallanexToolkit10LiteRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Visual variant of the GallanexToolkit10 registration.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10VisualRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10VisualRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to GallanexToolkit10VisualRegisterProduct.
            Dim results() As Object = Me.Invoke("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.GallanexToolkit10VisualRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10VisualRegisterProductOperationCompleted Is Nothing) Then
                ' First-use binding for the Visual variant.
                Me.GallanexToolkit10VisualRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10VisualRegisterProductOperationCompleted
            End If
            ' Starts the Visual registration in the background.
            Me.InvokeAsync("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10VisualRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10VisualRegisterProductOperationCompleted(ByVal arg As Object)
            ' Ends here if no handler is attached.
            If (Not (Me.GallanexToolkit10VisualRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the Visual-specific completed event.
                RaiseEvent GallanexToolkit10VisualRegisterProductCompleted(Me, New GallanexToolkit10VisualRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Plain GallanexToolkit10 registration, without a variant suffix.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call; its name must not be confused with the three suffixed variants above.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with a Nothing state.
            Me.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.GallanexToolkit10RegisterProductOperationCompleted Is Nothing) Then
                ' Caches the plain-variant completion delegate.
                Me.GallanexToolkit10RegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RegisterProductOperationCompleted
            End If
            ' Asynchronous start of the plain variant.
            Me.InvokeAsync("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RegisterProductOperationCompleted(ByVal arg As Object)
            ' No handler, no event.
            If (Not (Me.GallanexToolkit10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GallanexToolkit10RegisterProductCompleted.
                RaiseEvent GallanexToolkit10RegisterProductCompleted(Me, New GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TaskListPlus10 register operation, separate from TaskListPlusRegisterProduct above.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends the three values under the TaskListPlus10 operation.
            Dim results() As Object = Me.Invoke("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TaskListPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Binds the TaskListPlus10 completion delegate once.
                Me.TaskListPlus10RegisterProductOperationCompleted = AddressOf Me.OnTaskListPlus10RegisterProductOperationCompleted
            End If
            ' Background send for TaskListPlus10.
            Me.InvokeAsync("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns when nothing listens.
            If (Not (Me.TaskListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises TaskListPlus10RegisterProductCompleted.
                RaiseEvent TaskListPlus10RegisterProductCompleted(Me, New TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CalendarViewPlus10 register operation, distinct from CalendarViewPlusRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to the CalendarViewPlus10 operation.
            Dim results() As Object = Me.Invoke("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing.
            Me.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.CalendarViewPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Lazy binding for CalendarViewPlus10.
                Me.CalendarViewPlus10RegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlus10RegisterProductOperationCompleted
            End If
            ' Asynchronous send for CalendarViewPlus10.
            Me.InvokeAsync("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped without a handler.
            If (Not (Me.CalendarViewPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the CalendarViewPlus10 event.
                RaiseEvent CalendarViewPlus10RegisterProductCompleted(Me, New CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OpportunityListPlus10 register operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to OpportunityListPlus10RegisterProduct.
            Dim results() As Object = Me.Invoke("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.OpportunityListPlus10RegisterProductOperationCompleted Is Nothing) Then
                ' Caches the OpportunityListPlus10 completion delegate.
                Me.OpportunityListPlus10RegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlus10RegisterProductOperationCompleted
            End If
            ' Background start for OpportunityListPlus10.
            Me.InvokeAsync("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Only attached handlers are reached.
            If (Not (Me.OpportunityListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises OpportunityListPlus10RegisterProductCompleted.
                RaiseEvent OpportunityListPlus10RegisterProductCompleted(Me, New OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is separate from the LanraTix and LanraTix6 operations. Callers must
        ''' pick the operation that matches the installed product.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The request has the same three elements as the other LanraTix operations, so only
            ' this operation name decides which server method runs.
            Dim results() As Object = Me.Invoke("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the single reply string; Nothing if the reply carried no value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload for LanraTix10.
            Me.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.LanraTix10RegisterProductOperationCompleted Is Nothing) Then
                ' First-use binding of the LanraTix10 completion delegate.
                Me.LanraTix10RegisterProductOperationCompleted = AddressOf Me.OnLanraTix10RegisterProductOperationCompleted
            End If
            ' Asynchronous send for LanraTix10.
            Me.InvokeAsync("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Ends here if nobody is listening.
            If (Not (Me.LanraTix10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LanraTix10RegisterProductCompleted.
                RaiseEvent LanraTix10RegisterProductCompleted(Me, New LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TheAssociator10 register operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociator10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to TheAssociator10RegisterProduct.
            Dim results() As Object = Me.Invoke("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with a Nothing state.
            Me.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.TheAssociator10RegisterProductOperationCompleted Is Nothing) Then
                ' Lazily binds the TheAssociator10 handler.
                Me.TheAssociator10RegisterProductOperationCompleted = AddressOf Me.OnTheAssociator10RegisterProductOperationCompleted
            End If
            ' Background send for TheAssociator10.
            Me.InvokeAsync("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociator10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociator10RegisterProductOperationCompleted(ByVal arg As Object)
            ' No handler, no notification.
            If (Not (Me.TheAssociator10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the TheAssociator10 event.
                RaiseEvent TheAssociator10RegisterProductCompleted(Me, New TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ProjectManager10 register operation with the standard three elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProjectManager10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to ProjectManager10RegisterProduct.
            Dim results() As Object = Me.Invoke("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ProjectManager10RegisterProductOperationCompleted Is Nothing) Then
                ' Caches the ProjectManager10 completion delegate.
                Me.ProjectManager10RegisterProductOperationCompleted = AddressOf Me.OnProjectManager10RegisterProductOperationCompleted
            End If
            ' Asynchronous start for ProjectManager10.
            Me.InvokeAsync("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ProjectManager10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnProjectManager10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped without a handler.
            If (Not (Me.ProjectManager10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ProjectManager10RegisterProductCompleted.
                RaiseEvent ProjectManager10RegisterProductCompleted(Me, New ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SocialNetworking10 register operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/SocialNetworking10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SocialNetworking10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call to SocialNetworking10RegisterProduct.
            Dim results() As Object = Me.Invoke("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing.
            Me.SocialNetworking10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.SocialNetworking10RegisterProductOperationCompleted Is Nothing) Then
                ' First-use binding for SocialNetworking10.
                Me.SocialNetworking10RegisterProductOperationCompleted = AddressOf Me.OnSocialNetworking10RegisterProductOperationCompleted
            End If
            ' Background send for SocialNetworking10.
            Me.InvokeAsync("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SocialNetworking10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSocialNetworking10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns when there is no handler.
            If (Not (Me.SocialNetworking10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the SocialNetworking10 event.
                RaiseEvent SocialNetworking10RegisterProductCompleted(Me, New SocialNetworking10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Impact10 register operation; unlike ImpactV4 below it sends only three values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/Impact10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Impact10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call with sContact, semail and SerialNumber.
            Dim results() As Object = Me.Invoke("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' No-state overload.
            Me.Impact10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.Impact10RegisterProductOperationCompleted Is Nothing) Then
                ' Caches the Impact10 completion delegate.
                Me.Impact10RegisterProductOperationCompleted = AddressOf Me.OnImpact10RegisterProductOperationCompleted
            End If
            ' Asynchronous send for Impact10.
            Me.InvokeAsync("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.Impact10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpact10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Nothing happens without a handler.
            If (Not (Me.Impact10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises Impact10RegisterProductCompleted.
                RaiseEvent Impact10RegisterProductCompleted(Me, New Impact10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four-element request: PluginMode is serialized after SerialNumber as a fourth child of
        ''' the ImpactV4RegisterProduct wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV4RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV4RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String) As String
            ' Example: ImpactV4RegisterProduct("A", "b@example", "S1", "M") sends A, b@example, S1
            ' and M in that order, and leaving PluginMode out of the array would misalign it with
            ' the parameter list.
            Dim results() As Object = Me.Invoke("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String)
            ' Forwards all four request values plus a Nothing state.
            Me.ImpactV4RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState follows PluginMode and is kept locally, never sent.
        ''' </summary>
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal userState As Object)
            If (Me.ImpactV4RegisterProductOperationCompleted Is Nothing) Then
                ' Lazy binding for the ImpactV4 completion delegate.
                Me.ImpactV4RegisterProductOperationCompleted = AddressOf Me.OnImpactV4RegisterProductOperationCompleted
            End If
            ' The array here carries PluginMode as its fourth element, as in the blocking call.
            Me.InvokeAsync("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode}, Me.ImpactV4RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV4RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped when no ImpactV4 handler exists.
            If (Not (Me.ImpactV4RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImpactV4RegisterProductCompleted with the completion data.
                RaiseEvent ImpactV4RegisterProductCompleted(Me, New ImpactV4RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method only to expose it on this type. It cancels the pending call
        ''' started with the same userState, and that call's Completed event then reports the
        ''' cancellation.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only when its host is localhost, compared without case, and
        ''' its port is 1024 or higher. It drives the credential handling in the constructor and the
        ''' Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns False before any parsing, so a proxy whose base Url is still unset
            ' never counts as local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string
            ' such as "svc/reg". That exception leaves the Url setter or the constructor before
            ' anything is stored.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
