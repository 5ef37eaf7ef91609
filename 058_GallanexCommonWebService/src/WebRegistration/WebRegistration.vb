' Exposes a SOAP-over-HTTP registration service as a client object. Each public Function sends one
' document/literal request named after itself, blocks for the reply and returns the first result
' as a String. Every operation also has two ...Async overloads that start the same request through
' InvokeAsync. A lazily created per-operation callback routes the finished call to a private
' On...OperationCompleted handler, which re-raises it as a typed ...Completed event. The
' constructor, the shadowed Url and UseDefaultCredentials properties and
' IsLocalFileSystemWebService share one flag. It decides when default credentials are switched on
' for a localhost address and switched off when that address is replaced by a remote one.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System
Imports Microsoft.VisualBasic


Namespace WebRegistration
    
    ''' <summary>
    ''' The binding namespace matches the RequestNamespace, ResponseNamespace and action prefix used
    ''' by every operation below, so changing it alone leaves the binding and the requests out of
    ''' step. DebuggerStepThrough makes the debugger step over these members unless a breakpoint is
    ''' set inside them. The designer category keeps design tools from treating the class as a
    ''' visual component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://registration.example/webservices/")>  _
    Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each ...OperationCompleted field caches the SendOrPostCallback for one operation. It
        ''' stays Nothing until the first call of that operation's full ...Async overload, which
        ''' points it at the private On...OperationCompleted method with the matching name. Every
        ''' later asynchronous call on this instance reuses that delegate instead of allocating a
        ''' new one.
        ''' </summary>
        Private LanraTixGetEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActivememoryManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NetworkVersionRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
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
        
        Private ImpactV4RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV5RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cache for UnRegisterProduct, the only operation that takes ProductProcedurePrefix. It is
        ''' filled on the first UnRegisterProductAsync call that supplies a userState, directly or
        ''' through the shorter overload.
        ''' </summary>
        Private UnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cache for ImpactV5GetFingerPrint. It follows the same lazy pattern as the register
        ''' operations even though its request carries only SerialNumber.
        ''' </summary>
        Private ImpactV5GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether the current UseDefaultCredentials value counts as the caller's choice.
        ''' True means the Url setter leaves credentials alone. False means they were switched on
        ''' only because the starting address was local, so replacing that address with a remote one
        ''' switches them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a client aimed at the fixed registration address and settles, once, whether
        ''' default credentials are automatic or already treated as chosen.
        ''' </summary>
        Public Sub New()
            ' The base protocol object must exist before Url and the credential properties are
            ' touched on the next lines.
            MyBase.New
            ' The assignment goes through this class's shadowed Url setter, not the base one. That
            ' setter reads the old base address before storing the new one, so the credential rule
            ' runs even here.
            Me.Url = "http://www.registration.example/webregistration.asmx"
            ' The fixed address has no explicit port, so Uri reports 80, and its host is not
            ' localhost, so this test is False and the Else branch runs. The True branch matters
            ' only if the address is edited to something like localhost on port 8080.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment passes through the shadowed setter, which sets the explicit flag
                ' to True. The next line must follow it and put the flag back to False, or the
                ' automatic credentials would never be reset by a later move to a remote address.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote starting address, whatever UseDefaultCredentials value the base
                ' class holds is treated as explicit. Later Url changes therefore never alter
                ' credentials on such a client.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so that every address change made through this type passes through
        ''' the credential rule. Code that holds the object as SoapHttpClientProtocol or a base type
        ''' reaches the base property directly and skips the rule.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, the credentials
                ' were switched on automatically, and the new address is not local. Example:
                ' current localhost:8080 with automatic credentials and a new address on a remote
                ' host turns credentials off, while a new address of localhost:9000 leaves them
                ' on. AndAlso short-circuits, so value is only parsed when the first two
                ' conditions are true.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is written directly so the explicit flag stays False.
                    ' Going through Me.UseDefaultCredentials would record this reset as if the
                    ' caller had chosen it.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the test, because the test needs the old
                ' one in MyBase.Url. When the first two conditions held, a value that New Uri
                ' cannot parse has already thrown, and the address is left unchanged.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment made by callers through this type marks
        ''' credentials as explicitly chosen, which exempts them from the reset in the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' The flag is set even when the assigned value equals the current one. After any
                ' assignment, later Url changes no longer alter credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' There is one Completed event per operation. Each is raised only by its own private
        ''' On...OperationCompleted handler after the matching ...Async call finishes. The
        ''' synchronous Functions never raise these events; they return or throw directly.
        ''' </summary>
        Public Event LanraTixGetEmailAddressCompleted As LanraTixGetEmailAddressCompletedEventHandler
        
        ''' <summary>
        ''' Subscribers receive TrialRegistrationCompletedEventArgs built from the base call's
        ''' Results, Error, Cancelled and UserState. This happens whether the call succeeded, failed
        ''' or was cancelled.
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
        ''' ImpactV5RegisterProductCompleted, ImpactV4RegisterProductCompleted and
        ''' Impact10RegisterProductCompleted are separate events with separate handlers. A
        ''' subscriber to one never sees completions of the other two operations.
        ''' </summary>
        Public Event ImpactV5RegisterProductCompleted As ImpactV5RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' This event reports the outcome of UnRegisterProductAsync only. It has no link to the
        ''' RegisterProduct events even when the same serial number is involved.
        ''' </summary>
        Public Event UnRegisterProductCompleted As UnRegisterProductCompletedEventHandler
        
        Public Event ImpactV5GetFingerPrintCompleted As ImpactV5GetFingerPrintCompletedEventHandler
        
        ''' <summary>
        ''' The first argument becomes the SOAPAction header. Literal use with Wrapped style sends
        ''' the parameters as child elements of one element named after the method in the request
        ''' namespace, and reads the return value from the matching response element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixGetEmailAddress(ByVal SerialNumber As String) As String
            ' Invoke finds this method by the name given, reads its SOAP attribute and serialises
            ' the array in declared-parameter order. Renaming the Function without changing this
            ' string, or reordering the array, breaks the call. The call blocks until the response
            ' arrives and throws on a SOAP fault or a transport failure.
            Dim results() As Object = Me.Invoke("LanraTixGetEmailAddress", New Object() {SerialNumber})
            ' results(0) holds the operation's return value. With one String result and no ByRef
            ' parameters there is nothing else to read, and a Nothing result passes through CType
            ' unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that forwards with userState Nothing. Completion handlers then
        ''' cannot tell concurrent calls of this operation apart by UserState.
        ''' </summary>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String)
            Me.LanraTixGetEmailAddressAsync(SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback delegate is created on the first call and kept in the field, so later
            ' calls on this instance reuse it.
            If (Me.LanraTixGetEmailAddressOperationCompleted Is Nothing) Then
                Me.LanraTixGetEmailAddressOperationCompleted = AddressOf Me.OnLanraTixGetEmailAddressOperationCompleted
            End If
            ' Returns at once. The base class captures the caller's synchronisation context when
            ' the call starts and posts the callback through it, so a call started on a UI thread
            ' completes on that thread.
            Me.InvokeAsync("LanraTixGetEmailAddress", New Object() {SerialNumber}, Me.LanraTixGetEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTixGetEmailAddressOperationCompleted(ByVal arg As Object)
            ' LanraTixGetEmailAddressCompletedEvent is the hidden delegate field that VB creates
            ' for the event. When nobody has subscribed it is Nothing, and the finished call's
            ' result is dropped without being read.
            If (Not (Me.LanraTixGetEmailAddressCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands an InvokeCompletedEventArgs to this callback. Any other
                ' argument type would make CType throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed or cancelled call still raises the event. Error or Cancelled is set
                ' instead of a usable result, and UserState carries whatever object the caller
                ' passed to the Async overload.
                RaiseEvent LanraTixGetEmailAddressCompleted(Me, New LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This action takes twenty String parameters. Each is sent as its own child element of the
        ''' wrapper element, in the order of the parameter list below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' The array lists all twenty arguments in parameter order, and the serialiser pairs
            ' values with element names by position. Adding, removing or moving a parameter needs
            ' the same change here and in both TrialRegistrationAsync overloads.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' The returned String is handed back as is. This class does not inspect or parse it,
            ' so any success or failure coding inside it is for the caller to interpret.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same twenty arguments in the same order, plus Nothing for userState.
        ''' </summary>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate, shared by every asynchronous
            ' TrialRegistration call on this instance.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' This array must stay identical in order to the one in the synchronous
            ' TrialRegistration, since both target the same action and element names.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            ' With no subscriber to TrialRegistrationCompleted, the completed call is discarded
            ' silently, including any error it carried.
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object is built from the base call's Results array, so the single
                ' String result travels inside it.
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Starts the run of RegisterProduct operations that take sContact, semail and
        ''' SerialNumber. Each has its own action, request element and completion event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The order is contact, e-mail, serial number. Swapping sContact and semail still
            ' compiles, since both are String, but the service would then receive each value under
            ' the other's element name.
            Dim results() As Object = Me.Invoke("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The caller gets whatever String the service returned, unparsed.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so this call cannot be told apart from others by
        ''' UserState in the Completed event.
        ''' </summary>
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Assigned once and then reused for every later asynchronous
            ' ActivememoryManagerRegisterProduct call on this client.
            If (Me.ActivememoryManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.ActivememoryManagerRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerRegisterProductOperationCompleted
            End If
            ' The argument order must match the synchronous ActivememoryManagerRegisterProduct
            ' above, because both map positions to the same element names.
            Me.InvokeAsync("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivememoryManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the result and any error are discarded at this point.
            If (Not (Me.ActivememoryManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed on unchanged together with the Results
                ' array.
                RaiseEvent ActivememoryManagerRegisterProductCompleted(Me, New ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-parameter shape as the other RegisterProduct actions, but its own SOAPAction
        ''' and request element. The service therefore dispatches it separately.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NetworkVersionRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke resolves the attribute through the method named in the string. That string
            ' and the Function name must stay identical.
            Dim results() As Object = Me.Invoke("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Only the first result element is read; there are no ByRef parameters to copy back.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorter overload: userState is Nothing.
        ''' </summary>
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and cached for the instance's
            ' lifetime.
            If (Me.NetworkVersionRegisterProductOperationCompleted Is Nothing) Then
                Me.NetworkVersionRegisterProductOperationCompleted = AddressOf Me.OnNetworkVersionRegisterProductOperationCompleted
            End If
            ' The request starts and this Sub returns before any reply. Completion arrives later
            ' through the cached callback on the captured context.
            Me.InvokeAsync("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.NetworkVersionRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnNetworkVersionRegisterProductOperationCompleted(ByVal arg As Object)
            ' The VB event backing field is checked so that no args object is built when nothing
            ' listens.
            If (Not (Me.NetworkVersionRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender passed to handlers is this client instance, so one handler can serve
                ' several clients and still tell them apart.
                RaiseEvent NetworkVersionRegisterProductCompleted(Me, New NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CalendarViewPlusRegisterProduct and CalendarViewPlus10RegisterProduct are separate
        ''' actions with separate events. Picking the wrong Function sends the registration to the
        ''' other action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The parameter order must match the method signature, since elements are named by
            ' position in this array.
            Dim results() As Object = Me.Invoke("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' CType to String; a Nothing result stays Nothing for the caller to check.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is created on the first use only.
            If (Me.CalendarViewPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlusRegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlusRegisterProductOperationCompleted
            End If
            ' Starts the call without waiting. The sContact, semail and SerialNumber order matches
            ' the synchronous version.
            Me.InvokeAsync("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' The result is discarded when CalendarViewPlusRegisterProductCompleted has no
            ' handlers.
            If (Not (Me.CalendarViewPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the outcome even for failures. They should test Error and
                ' Cancelled before relying on the result.
                RaiseEvent CalendarViewPlusRegisterProductCompleted(Me, New CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The LanraTix operations are distinct from LanraTixGetEmailAddress above.
        ''' Each has its own action and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The action string must equal the Function name LanraTixRegisterProduct, not the
            ' GetEmailAddress action, or Invoke reads the wrong attribute.
            Dim results() As Object = Me.Invoke("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The returned String passes through untouched.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState defaults to Nothing here.
        ''' </summary>
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Uses its own cached field, separate from the one for LanraTixGetEmailAddress, so the
            ' two operations never share a completion path.
            If (Me.LanraTixRegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTixRegisterProductOperationCompleted = AddressOf Me.OnLanraTixRegisterProductOperationCompleted
            End If
            ' Asynchronous start. The reply raises LanraTixRegisterProductCompleted, never
            ' LanraTixGetEmailAddressCompleted.
            Me.InvokeAsync("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTixRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTixRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is attached.
            If (Not (Me.LanraTixRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState go into
                ' LanraTixRegisterProductCompletedEventArgs.
                RaiseEvent LanraTixRegisterProductCompleted(Me, New LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The digit is part of the action name, so this operation is distinct from
        ''' LanraTixRegisterProduct and LanraTix10RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string includes the 6, so Invoke picks up this method's attribute and
            ' action.
            Dim results() As Object = Me.Invoke("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The single String result is returned as is.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The cached delegate is reused across calls once it has been created.
            If (Me.LanraTix6RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix6RegisterProductOperationCompleted = AddressOf Me.OnLanraTix6RegisterProductOperationCompleted
            End If
            ' The same three values in the same order as the synchronous LanraTix6RegisterProduct.
            Me.InvokeAsync("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix6RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix6RegisterProductOperationCompleted(ByVal arg As Object)
            ' Handlers attached to LanraTixRegisterProductCompleted or
            ' LanraTix10RegisterProductCompleted are not consulted here; only this event's backing
            ' field matters.
            If (Not (Me.LanraTix6RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the four base values for this operation only.
                RaiseEvent LanraTix6RegisterProductCompleted(Me, New LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A standard three-parameter register action under the shared namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HomePagePlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks until the service answers. A SOAP fault surfaces as an exception here rather
            ' than as a return value.
            Dim results() As Object = Me.Invoke("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Return value taken from the first and only result slot.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Nothing is passed for userState.
        ''' </summary>
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is built on the first asynchronous call.
            If (Me.HomePagePlusRegisterProductOperationCompleted Is Nothing) Then
                Me.HomePagePlusRegisterProductOperationCompleted = AddressOf Me.OnHomePagePlusRegisterProductOperationCompleted
            End If
            ' Starts the request and returns immediately. The reply later reaches
            ' OnHomePagePlusRegisterProductOperationCompleted.
            Me.InvokeAsync("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.HomePagePlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnHomePagePlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' The finished call is discarded when nobody listens.
            If (Not (Me.HomePagePlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured when HomePagePlusRegisterProductAsync was called.
                RaiseEvent HomePagePlusRegisterProductCompleted(Me, New HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-parameter register action with its own SOAPAction value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ACTMultiLaunchRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The array positions map to sContact, semail and SerialNumber elements in that order.
            Dim results() As Object = Me.Invoke("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's String unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing for this overload.
        ''' </summary>
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is cached after the first use.
            If (Me.ACTMultiLaunchRegisterProductOperationCompleted Is Nothing) Then
                Me.ACTMultiLaunchRegisterProductOperationCompleted = AddressOf Me.OnACTMultiLaunchRegisterProductOperationCompleted
            End If
            ' Argument order must mirror the synchronous ACTMultiLaunchRegisterProduct.
            Me.InvokeAsync("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ACTMultiLaunchRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnACTMultiLaunchRegisterProductOperationCompleted(ByVal arg As Object)
            ' No args object is built and no event is raised without subscribers.
            If (Not (Me.ACTMultiLaunchRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The outcome, including errors and cancellation, is handed to subscribers.
                RaiseEvent ACTMultiLaunchRegisterProductCompleted(Me, New ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TaskListPlusRegisterProduct is distinct from TaskListPlus10RegisterProduct further down;
        ''' each has its own action and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The method name string must match this Function exactly for Invoke to find the
            ' attribute.
            Dim results() As Object = Me.Invoke("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The first result slot is returned as a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazy delegate creation, once per instance.
            If (Me.TaskListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlusRegisterProductOperationCompleted = AddressOf Me.OnTaskListPlusRegisterProductOperationCompleted
            End If
            ' The completion raises TaskListPlusRegisterProductCompleted, not the event of the 10
            ' variant.
            Me.InvokeAsync("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Unsubscribed completions are dropped here.
            If (Not (Me.TaskListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The base values are wrapped in the operation-specific args type.
                RaiseEvent TaskListPlusRegisterProductCompleted(Me, New TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TheAssociatorRegisterProduct and TheAssociator10RegisterProduct share parameters but not
        ''' actions, so a registration sent to one is not seen by the other's event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociatorRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends contact, e-mail and serial number in declared order and waits for the reply.
            Dim results() As Object = Me.Invoke("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Gives back the service's reply String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Nothing becomes the userState.
        ''' </summary>
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Creates the completion delegate only when it is missing.
            If (Me.TheAssociatorRegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociatorRegisterProductOperationCompleted = AddressOf Me.OnTheAssociatorRegisterProductOperationCompleted
            End If
            ' Asynchronous counterpart of TheAssociatorRegisterProduct with the same argument
            ' order.
            Me.InvokeAsync("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociatorRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociatorRegisterProductOperationCompleted(ByVal arg As Object)
            ' Exits quietly if TheAssociatorRegisterProductCompleted has no handlers.
            If (Not (Me.TheAssociatorRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get sender Me and the wrapped results.
                RaiseEvent TheAssociatorRegisterProductCompleted(Me, New TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three parameters as its neighbours, under the TheLookupManagerRegisterProduct
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheLookupManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheLookupManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Synchronous call. A fault or network failure throws out of this line.
            Dim results() As Object = Me.Invoke("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing.
        ''' </summary>
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheLookupManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The cached callback is reused after the first call.
            If (Me.TheLookupManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.TheLookupManagerRegisterProductOperationCompleted = AddressOf Me.OnTheLookupManagerRegisterProductOperationCompleted
            End If
            ' Starts without blocking and keeps the argument order of the synchronous version.
            Me.InvokeAsync("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheLookupManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheLookupManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' Drops the completion if no one subscribed.
            If (Not (Me.TheLookupManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args include Cancelled, so handlers can tell a cancelled call from a
                ' finished one.
                RaiseEvent TheLookupManagerRegisterProductCompleted(Me, New TheLookupManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Standard register action. The reply is a single String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResearchAssistantRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The array order is fixed by the parameter names sContact, semail, SerialNumber.
            Dim results() As Object = Me.Invoke("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the String from the first result slot.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState.
        ''' </summary>
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Delegate created once, then cached.
            If (Me.ResearchAssistantRegisterProductOperationCompleted Is Nothing) Then
                Me.ResearchAssistantRegisterProductOperationCompleted = AddressOf Me.OnResearchAssistantRegisterProductOperationCompleted
            End If
            ' The reply is delivered to OnResearchAssistantRegisterProductOperationCompleted
            ' through the captured context.
            Me.InvokeAsync("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ResearchAssistantRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnResearchAssistantRegisterProductOperationCompleted(ByVal arg As Object)
            ' Without subscribers nothing further happens.
            If (Not (Me.ResearchAssistantRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base completion values in the typed args.
                RaiseEvent ResearchAssistantRegisterProductCompleted(Me, New ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OpportunityListPlusRegisterProduct is distinct from
        ''' OpportunityListPlus10RegisterProduct; each has its own action and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string names this Function so that Invoke reads this action.
            Dim results() As Object = Me.Invoke("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's String as is.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing.
        ''' </summary>
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazy, one-time delegate assignment.
            If (Me.OpportunityListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlusRegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlusRegisterProductOperationCompleted
            End If
            ' Asynchronous call with the same three arguments in the same order.
            Me.InvokeAsync("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Only this operation's event field is tested.
            If (Not (Me.OpportunityListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors arrive in the args rather than as exceptions on this path.
                RaiseEvent OpportunityListPlusRegisterProductCompleted(Me, New OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A three-parameter register action under its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailTemplateButtonRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks until the reply. Exceptions from the call propagate to the caller.
            Dim results() As Object = Me.Invoke("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Result returned unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState Nothing.
        ''' </summary>
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback is cached on the first call.
            If (Me.EmailTemplateButtonRegisterProductOperationCompleted Is Nothing) Then
                Me.EmailTemplateButtonRegisterProductOperationCompleted = AddressOf Me.OnEmailTemplateButtonRegisterProductOperationCompleted
            End If
            ' Same argument order as the synchronous EmailTemplateButtonRegisterProduct.
            Me.InvokeAsync("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.EmailTemplateButtonRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnEmailTemplateButtonRegisterProductOperationCompleted(ByVal arg As Object)
            ' Completions without subscribers are dropped.
            If (Not (Me.EmailTemplateButtonRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the wrapped outcome.
                RaiseEvent EmailTemplateButtonRegisterProductCompleted(Me, New EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is one of four GallanexToolkit10 operations: RunTime, Lite, Visual and the plain
        ''' one. Each has its own action, so calling the wrong one targets a different operation on
        ''' the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RunTimeRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RunTimeRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The method name string includes RunTime, which selects this variant's attribute.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The reply String is returned unparsed.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Nothing is supplied for userState.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RunTimeRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Uses its own cache field, so completions never cross to the Lite, Visual or plain
            ' variant.
            If (Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RunTimeRegisterProductOperationCompleted
            End If
            ' Starts the RunTime variant asynchronously with arguments in the synchronous order.
            Me.InvokeAsync("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RunTimeRegisterProductOperationCompleted(ByVal arg As Object)
            ' Only subscribers to the RunTime event are checked.
            If (Not (Me.GallanexToolkit10RunTimeRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the result to GallanexToolkit10RunTimeRegisterProductCompleted handlers
                ' only.
                RaiseEvent GallanexToolkit10RunTimeRegisterProductCompleted(Me, New GallanexToolkit10RunTimeRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Lite variant has its own action string, which must stay in step with the name below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10LiteRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10LiteRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke locates this Function by the exact name GallanexToolkit10LiteRegisterProduct.
            Dim results() As Object = Me.Invoke("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the first result as a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10LiteRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lite has its own cached delegate, separate from the other toolkit variants.
            If (Me.GallanexToolkit10LiteRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10LiteRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10LiteRegisterProductOperationCompleted
            End If
            ' Asynchronous start of the Lite action.
            Me.InvokeAsync("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10LiteRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10LiteRegisterProductOperationCompleted(ByVal arg As Object)
            ' Exits when the Lite event has no subscribers.
            If (Not (Me.GallanexToolkit10LiteRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the Lite event only.
                RaiseEvent GallanexToolkit10LiteRegisterProductCompleted(Me, New GallanexToolkit10LiteRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Visual variant's action; it has the same three parameters as the other toolkit
        ''' actions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10VisualRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10VisualRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string selects the Visual variant's SOAP attribute.
            Dim results() As Object = Me.Invoke("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10VisualRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The Visual variant's delegate is created once.
            If (Me.GallanexToolkit10VisualRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10VisualRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10VisualRegisterProductOperationCompleted
            End If
            ' Asynchronous start with the argument order of the synchronous call.
            Me.InvokeAsync("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10VisualRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10VisualRegisterProductOperationCompleted(ByVal arg As Object)
            ' Completions are discarded without Visual subscribers.
            If (Not (Me.GallanexToolkit10VisualRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The wrapped outcome goes to Visual handlers only.
                RaiseEvent GallanexToolkit10VisualRegisterProductCompleted(Me, New GallanexToolkit10VisualRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The plain toolkit action, with no suffix between the version digits and RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string must match this Function exactly, or Invoke would look up a different
            ' method.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The first result slot is returned as a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The plain variant's callback is created on first use.
            If (Me.GallanexToolkit10RegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RegisterProductOperationCompleted
            End If
            ' Starts the plain action asynchronously.
            Me.InvokeAsync("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnGallanexToolkit10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns quietly if the plain variant's event has no handlers.
            If (Not (Me.GallanexToolkit10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GallanexToolkit10RegisterProductCompleted with the base values.
                RaiseEvent GallanexToolkit10RegisterProductCompleted(Me, New GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The 10 in the name is part of the action, so this differs from
        ''' TaskListPlusRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends the three values and waits for the reply.
            Dim results() As Object = Me.Invoke("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing.
        ''' </summary>
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Cached separately from the TaskListPlus callback.
            If (Me.TaskListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlus10RegisterProductOperationCompleted = AddressOf Me.OnTaskListPlus10RegisterProductOperationCompleted
            End If
            ' Completion goes to TaskListPlus10RegisterProductCompleted only.
            Me.InvokeAsync("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Only this event's backing field decides whether anything is raised.
            If (Not (Me.TaskListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps Results, Error, Cancelled and UserState.
                RaiseEvent TaskListPlus10RegisterProductCompleted(Me, New TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The 10 variant of the calendar action, separate from CalendarViewPlusRegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string must include the 10 for Invoke to find this method.
            Dim results() As Object = Me.Invoke("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the result unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing.
        ''' </summary>
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is created once and reused.
            If (Me.CalendarViewPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlus10RegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlus10RegisterProductOperationCompleted
            End If
            ' Starts the 10 variant without waiting.
            Me.InvokeAsync("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Without subscribers the result is dropped.
            If (Not (Me.CalendarViewPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises only the 10 variant's event.
                RaiseEvent CalendarViewPlus10RegisterProductCompleted(Me, New CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The 10 variant of the opportunity list action; the plain one above is a different
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Synchronous call to the 10 action.
            Dim results() As Object = Me.Invoke("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The first result is returned as a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState defaults to Nothing.
        ''' </summary>
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Cached apart from the plain variant's callback.
            If (Me.OpportunityListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlus10RegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlus10RegisterProductOperationCompleted
            End If
            ' Asynchronous start with the same argument order.
            Me.InvokeAsync("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.OpportunityListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args reach OpportunityListPlus10RegisterProductCompleted handlers
                ' only.
                RaiseEvent OpportunityListPlus10RegisterProductCompleted(Me, New OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The action name includes the digits, so this operation is distinct from both
        ''' LanraTixRegisterProduct and LanraTix6RegisterProduct.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string with the digits ties this call to its own attribute.
            Dim results() As Object = Me.Invoke("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' A separate cache from the other two LanraTix register callbacks.
            If (Me.LanraTix10RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix10RegisterProductOperationCompleted = AddressOf Me.OnLanraTix10RegisterProductOperationCompleted
            End If
            ' Starts the 10 action asynchronously.
            Me.InvokeAsync("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Quiet exit without subscribers.
            If (Not (Me.LanraTix10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LanraTix10RegisterProductCompleted with the wrapped outcome.
                RaiseEvent LanraTix10RegisterProductCompleted(Me, New LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The 10 variant; TheAssociatorRegisterProduct above is a separate action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociator10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Sends contact, e-mail and serial number in order and blocks.
            Dim results() As Object = Me.Invoke("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the result unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing.
        ''' </summary>
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Created on first use and then reused.
            If (Me.TheAssociator10RegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociator10RegisterProductOperationCompleted = AddressOf Me.OnTheAssociator10RegisterProductOperationCompleted
            End If
            ' Asynchronous call to the 10 action.
            Me.InvokeAsync("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociator10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociator10RegisterProductOperationCompleted(ByVal arg As Object)
            ' No event when nobody has subscribed.
            If (Not (Me.TheAssociator10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, errors and cancellation are passed on in the typed args.
                RaiseEvent TheAssociator10RegisterProductCompleted(Me, New TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A three-parameter register action with no un-numbered counterpart in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProjectManager10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string must equal ProjectManager10RegisterProduct for the attribute lookup.
            Dim results() As Object = Me.Invoke("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the first result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing.
        ''' </summary>
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is cached after the first call.
            If (Me.ProjectManager10RegisterProductOperationCompleted Is Nothing) Then
                Me.ProjectManager10RegisterProductOperationCompleted = AddressOf Me.OnProjectManager10RegisterProductOperationCompleted
            End If
            ' Starts the request and returns at once.
            Me.InvokeAsync("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ProjectManager10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnProjectManager10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Dropped when unsubscribed.
            If (Not (Me.ProjectManager10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The outcome goes to ProjectManager10RegisterProductCompleted handlers.
                RaiseEvent ProjectManager10RegisterProductCompleted(Me, New ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-parameter register action under its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/SocialNetworking10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SocialNetworking10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Synchronous; blocks until the reply or an exception.
            Dim results() As Object = Me.Invoke("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' userState is Nothing.
        ''' </summary>
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.SocialNetworking10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' One-time delegate assignment.
            If (Me.SocialNetworking10RegisterProductOperationCompleted Is Nothing) Then
                Me.SocialNetworking10RegisterProductOperationCompleted = AddressOf Me.OnSocialNetworking10RegisterProductOperationCompleted
            End If
            ' Same argument order as the synchronous SocialNetworking10RegisterProduct.
            Me.InvokeAsync("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SocialNetworking10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSocialNetworking10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns without raising when nobody listens.
            If (Not (Me.SocialNetworking10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed completion event.
                RaiseEvent SocialNetworking10RegisterProductCompleted(Me, New SocialNetworking10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The last of the three-parameter register actions. ImpactV4 and ImpactV5 below take more
        ''' values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/Impact10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Impact10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Only three values are sent here, with no PluginMode, unlike ImpactV4RegisterProduct.
            Dim results() As Object = Me.Invoke("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing.
        ''' </summary>
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.Impact10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Cached apart from the ImpactV4 and ImpactV5 callbacks.
            If (Me.Impact10RegisterProductOperationCompleted Is Nothing) Then
                Me.Impact10RegisterProductOperationCompleted = AddressOf Me.OnImpact10RegisterProductOperationCompleted
            End If
            ' Starts the Impact10 action asynchronously.
            Me.InvokeAsync("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.Impact10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpact10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skipped without subscribers.
            If (Not (Me.Impact10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises Impact10RegisterProductCompleted only.
                RaiseEvent Impact10RegisterProductCompleted(Me, New Impact10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds PluginMode as a fourth element after SerialNumber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV4RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV4RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String) As String
            ' PluginMode must stay last in the array to match the fourth parameter. Inserting it
            ' elsewhere sends values under the wrong element names.
            Dim results() As Object = Me.Invoke("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode})
            ' Returns the reply as a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all four values plus Nothing for userState.
        ''' </summary>
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String)
            Me.ImpactV4RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal userState As Object)
            ' The ImpactV4 delegate is created on first use.
            If (Me.ImpactV4RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV4RegisterProductOperationCompleted = AddressOf Me.OnImpactV4RegisterProductOperationCompleted
            End If
            ' The four-value array in the same order as the synchronous call.
            Me.InvokeAsync("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode}, Me.ImpactV4RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV4RegisterProductOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when nobody listens.
            If (Not (Me.ImpactV4RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the ImpactV4 event with the wrapped outcome.
                RaiseEvent ImpactV4RegisterProductCompleted(Me, New ImpactV4RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eight parameters: the four ImpactV4 values followed by fingerprint, hostName, hostEntry
        ''' and hostGuid. The call is still one wrapped element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String) As String
            ' The array holds all eight values in declared order. Adding a host field needs the
            ' same change here, in both overloads and in the asynchronous array.
            Dim results() As Object = Me.Invoke("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid})
            ' Returns the single String reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the eight values plus Nothing for userState.
        ''' </summary>
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String)
            Me.ImpactV5RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal userState As Object)
            ' The ImpactV5 callback is cached after the first call.
            If (Me.ImpactV5RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV5RegisterProductOperationCompleted = AddressOf Me.OnImpactV5RegisterProductOperationCompleted
            End If
            ' This array must list the same eight values in the same order as the synchronous
            ' ImpactV5RegisterProduct.
            Me.InvokeAsync("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid}, Me.ImpactV5RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5RegisterProductOperationCompleted(ByVal arg As Object)
            ' Without subscribers the result is discarded.
            If (Not (Me.ImpactV5RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImpactV5RegisterProductCompleted with the base completion values.
                RaiseEvent ImpactV5RegisterProductCompleted(Me, New ImpactV5RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four parameters: contact, e-mail, serial number and ProductProcedurePrefix, the last
        ''' sent as its own element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String) As String
            ' ProductProcedurePrefix travels as the fourth element. This class applies no check or
            ' format to it.
            Dim results() As Object = Me.Invoke("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductProcedurePrefix})
            ' Returns the reply String as is.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the four values with Nothing for userState.
        ''' </summary>
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String)
            Me.UnRegisterProductAsync(sContact, semail, SerialNumber, ProductProcedurePrefix, Nothing)
        End Sub
        
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductProcedurePrefix As String, ByVal userState As Object)
            ' The delegate is created once for unregister calls.
            If (Me.UnRegisterProductOperationCompleted Is Nothing) Then
                Me.UnRegisterProductOperationCompleted = AddressOf Me.OnUnRegisterProductOperationCompleted
            End If
            ' Same four-value order as the synchronous UnRegisterProduct.
            Me.InvokeAsync("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductProcedurePrefix}, Me.UnRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnRegisterProductOperationCompleted(ByVal arg As Object)
            ' Dropped when no handler is attached.
            If (Not (Me.UnRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises UnRegisterProductCompleted with the wrapped outcome.
                RaiseEvent UnRegisterProductCompleted(Me, New UnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-parameter action, like LanraTixGetEmailAddress; only SerialNumber is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5GetFingerPrint(ByVal SerialNumber As String) As String
            ' One-element array holding SerialNumber.
            Dim results() As Object = Me.Invoke("ImpactV5GetFingerPrint", New Object() {SerialNumber})
            ' Returns the service's String unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing for userState.
        ''' </summary>
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String)
            Me.ImpactV5GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The fingerprint callback is created on first use.
            If (Me.ImpactV5GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV5GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV5GetFingerPrintOperationCompleted
            End If
            ' Starts the lookup without blocking.
            Me.InvokeAsync("ImpactV5GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV5GetFingerPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5GetFingerPrintOperationCompleted(ByVal arg As Object)
            ' Skipped when there are no subscribers.
            If (Not (Me.ImpactV5GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImpactV5GetFingerPrintCompleted with the base values.
                RaiseEvent ImpactV5GetFingerPrintCompleted(Me, New ImpactV5GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method and forwards userState unchanged. Only a call started with that
        ''' same userState object is affected. Its On...OperationCompleted handler still runs and
        ''' passes Cancelled on to the event.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False for Nothing or String.Empty before New Uri runs, since New Uri would
            ' throw on either.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Any other string must be an absolute URI. A relative or malformed one makes New Uri
            ' throw UriFormatException, which escapes to the constructor or the Url setter that
            ' called this method.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port gives the scheme default when no port is written, 80 for http and 443 for
            ' https, so such addresses fail the 1024 test even on localhost.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Reached for every remote host and for localhost on a port below 1024.
            Return false
        End Function
    End Class
    
End Namespace
