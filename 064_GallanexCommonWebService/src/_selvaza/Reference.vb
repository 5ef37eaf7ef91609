' Calls a SOAP web service over HTTP and exposes three remote operations that each return a
' string, both as blocking calls and as event-based asynchronous calls. Each blocking method packs
' its arguments into an object array for the base class Invoke and casts the first result element
' to String. Each async method lazily creates a callback and starts InvokeAsync; the callback then
' repackages the outcome into typed event args raised through a matching Completed event. Url and
' UseDefaultCredentials share a flag, so default credentials turned on for a localhost endpoint
' are turned off again when the endpoint moves elsewhere, unless a caller set them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace _selvaza
    
    ''' <summary>
    ''' The binding name and namespace here, together with each method's SoapDocumentMethod
    ''' attribute, fix the SOAP action and the XML element names sent on the wire, so they must
    ''' match what the service expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://selvaza.com/webservices/")>  _
    Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback delegate for asynchronous TrialRegistration calls, created on first use and
        ''' reused for every later call; the next two fields play the same role for the other two
        ''' operations.
        ''' </summary>
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SmartNotesRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SmartNotesProRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the constructor found a
        ''' non-local endpoint; while it is False, moving Url off localhost clears default
        ''' credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Url is assigned through the shadowed setter below; MyBase.Url is still unset at that
            ' point, so the setter's local-endpoint check returns False and no credential change
            ' happens there.
            MyBase.New
            ' The endpoint address is read from the project settings rather than fixed in this
            ' class.
            Me.Url = My.MySettings.Default.Gallanex_Common_WebService_v3_selvaza_WebRegistration
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above: the shadowed setter has just marked the
                ' credentials as explicit, and resetting the flag keeps them eligible to be
                ' switched off if Url later points away from localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint never had default credentials turned on, so the flag stops
                ' later Url changes from touching them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the client was built with a localhost endpoint on port 8080, no one
                ' assigned UseDefaultCredentials, and Url is now set to a remote host; all three
                ' conditions hold, so default credentials are turned off before the new address is
                ' stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Assigns the base property directly, so the explicit flag stays False.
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
                ' Any assignment, even of the current value, counts as explicit and stops the Url
                ' setter from changing this setting afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event TrialRegistrationCompleted As TrialRegistrationCompletedEventHandler
        
        '''<remarks/>
        Public Event SmartNotesRegisterProductCompleted As SmartNotesRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event SmartNotesProRegisterProductCompleted As SmartNotesProRegisterProductCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://selvaza.com/webservices/TrialRegistration", RequestNamespace:="http://selvaza.com/webservices/", ResponseNamespace:="http://selvaza.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' Invoke looks up this method by the name given and serializes the array elements as
            ' its parameters, so their order must match the parameter list; it blocks until the
            ' response arrives and throws on a SOAP fault or transport failure.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' The response carries the single return value at index 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            ' With no userState token, overlapping calls all report Nothing as UserState, so their
            ' completions can't be told apart in the event handler.
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' Built once and cached, so repeated async calls reuse the same delegate.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' Returns at once; when the call finishes, the base class invokes the cached callback
            ' with an InvokeCompletedEventArgs. userState is carried through to the event and can
            ' be passed to CancelAsync to cancel this call.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            ' TrialRegistrationCompletedEvent is the hidden backing field Visual Basic generates
            ' for the event; with no handler attached, the result is dropped.
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs here; Results, Error,
                ' Cancelled and UserState move into the typed args unchanged.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://selvaza.com/webservices/SmartNotesRegisterProduct", RequestNamespace:="http://selvaza.com/webservices/", ResponseNamespace:="http://selvaza.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SmartNotesRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Same pattern as TrialRegistration with three arguments, whose order must match the
            ' parameter list.
            Dim results() As Object = Me.Invoke("SmartNotesRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SmartNotesRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.SmartNotesRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SmartNotesRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.SmartNotesRegisterProductOperationCompleted Is Nothing) Then
                Me.SmartNotesRegisterProductOperationCompleted = AddressOf Me.OnSmartNotesRegisterProductOperationCompleted
            End If
            ' Same lazy callback setup as TrialRegistrationAsync; the operation name string must
            ' equal the method name above.
            Me.InvokeAsync("SmartNotesRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SmartNotesRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSmartNotesRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when nothing listens.
            If (Not (Me.SmartNotesRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SmartNotesRegisterProductCompleted(Me, New SmartNotesRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://selvaza.com/webservices/SmartNotesProRegisterProduct", RequestNamespace:="http://selvaza.com/webservices/", ResponseNamespace:="http://selvaza.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SmartNotesProRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Built like SmartNotesRegisterProduct; only the operation name and the SOAP action in
            ' the attribute differ.
            Dim results() As Object = Me.Invoke("SmartNotesProRegisterProduct", New Object() {sContact, semail, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SmartNotesProRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.SmartNotesProRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SmartNotesProRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.SmartNotesProRegisterProductOperationCompleted Is Nothing) Then
                Me.SmartNotesProRegisterProductOperationCompleted = AddressOf Me.OnSmartNotesProRegisterProductOperationCompleted
            End If
            ' userState flows through to SmartNotesProRegisterProductCompleted and identifies this
            ' call for CancelAsync.
            Me.InvokeAsync("SmartNotesProRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SmartNotesProRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSmartNotesProRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.SmartNotesProRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SmartNotesProRegisterProductCompleted(Me, New SmartNotesProRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call started with the same userState object; its
            ' Completed event then reports Cancelled, and reading Result on it throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a localhost host, compared without regard to case, on port 1024 or
        ''' higher. For example, a localhost address on port 8080 gives True, while the same host on
        ''' the default HTTP port 80 gives False, as does any other host name.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty address counts as not local, so the Uri constructor below isn't
            ' reached without an address.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException,
            ' which propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TrialRegistrationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response values from the completed call; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as given.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when the call failed or was cancelled, so handlers should check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SmartNotesRegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same guard as in TrialRegistrationCompletedEventArgs: a failed or cancelled call
                ' throws here instead of returning a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SmartNotesProRegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result after a cancellation through CancelAsync throws rather than
                ' returning Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
