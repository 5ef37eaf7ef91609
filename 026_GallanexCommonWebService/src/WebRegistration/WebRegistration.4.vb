' Client-side SOAP proxy calls for a registration web service: each remote operation is exposed as
' a blocking function plus a pair of asynchronous overloads. The blocking function hands the
' operation name and an ordered argument array to the inherited Invoke, which sends the request
' and returns the response values, and the method casts the first one to its declared type. Each
' asynchronous overload creates a per-operation callback delegate the first time it is needed,
' then starts the call through InvokeAsync. When the call ends, the matching private handler turns
' the completion data into an operation-specific event argument and raises the Completed event,
' but only if a handler is subscribed.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event ImpactV7GetFingerPrintCompleted As ImpactV7GetFingerPrintCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV7GetWebPrintCompleted As ImpactV7GetWebPrintCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV7GetSubscriptionStatusCompleted As ImpactV7GetSubscriptionStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8RegisterProductCompleted As ImpactV8RegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8RegisterProductWebCompleted As ImpactV8RegisterProductWebCompletedEventHandler
        
        '''<remarks/>
        Public Event UnRegisterProductv8Completed As UnRegisterProductv8CompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8GetFingerPrintCompleted As ImpactV8GetFingerPrintCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8GetWebPrintCompleted As ImpactV8GetWebPrintCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8GetSubscriptionStatusCompleted As ImpactV8GetSubscriptionStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8GetSubscriptionStatus_TablesCompleted As ImpactV8GetSubscriptionStatus_TablesCompletedEventHandler
        
        '''<remarks/>
        Public Event ImpactV8GetSubscriptionStatus_ModulesCompleted As ImpactV8GetSubscriptionStatus_ModulesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixGetEmailAddress(ByVal SerialNumber As String) As String
            ' Invoke finds this operation by name on the proxy type and serializes the array items
            ' in order as child elements of the wrapped request, using this method's parameter
            ' names as element names, so renaming a parameter changes the XML that is sent. A SOAP
            ' fault from the server surfaces here as an exception instead of a return value.
            Dim results() As Object = Me.Invoke("LanraTixGetEmailAddress", New Object() {SerialNumber})
            ' Element 0 of the results array holds the operation's return value; with Option
            ' Strict Off the CType is checked at run time and throws InvalidCastException if the
            ' deserialized value is not a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String)
            ' This overload passes Nothing as the user state, so the completion event carries no
            ' caller token and the call cannot be singled out later by its token.
            Me.LanraTixGetEmailAddressAsync(SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LanraTixGetEmailAddressAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and then reused, so
            ' repeated calls do not allocate a new delegate each time.
            If (Me.LanraTixGetEmailAddressOperationCompleted Is Nothing) Then
                Me.LanraTixGetEmailAddressOperationCompleted = AddressOf Me.OnLanraTixGetEmailAddressOperationCompleted
            End If
            ' InvokeAsync returns at once; the callback later runs through the synchronization
            ' context captured when the call started, so a UI caller gets the event on its own
            ' thread. A non-Nothing userState has to be unique among the calls still pending on
            ' this proxy instance.
            Me.InvokeAsync("LanraTixGetEmailAddress", New Object() {SerialNumber}, Me.LanraTixGetEmailAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The arg value arrives as an Object from the callback and is an InvokeCompletedEventArgs
        ''' holding the results, any error, the cancellation flag and the caller's user state.
        ''' </summary>
        Private Sub OnLanraTixGetEmailAddressOperationCompleted(ByVal arg As Object)
            ' The LanraTixGetEmailAddressCompletedEvent field is the hidden delegate field Visual
            ' Basic creates for the event; when it is Nothing no handler is attached and the
            ' result is dropped.
            If (Not (Me.LanraTixGetEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied unchanged, so a handler has to check
                ' Error and Cancelled before it reads the result.
                RaiseEvent LanraTixGetEmailAddressCompleted(Me, New LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellersTop", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getResellersTop(ByVal password As String) As System.Data.DataSet
            ' The response is deserialized into a DataSet from the schema and data returned by the
            ' service, and the single password argument goes in the request body as its only
            ' element.
            Dim results() As Object = Me.Invoke("getResellersTop", New Object() {password})
            ' If element 0 is not a DataSet, the run-time cast throws InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResellersTopAsync(ByVal password As String)
            ' Delegates to the two-argument overload with no user state, so both overloads share
            ' one start path.
            Me.getResellersTopAsync(password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResellersTopAsync(ByVal password As String, ByVal userState As Object)
            ' Each operation has its own delegate field, so the getResellersTop completion cannot
            ' be confused with the getResellersTotal one even though both take the same argument.
            If (Me.getResellersTopOperationCompleted Is Nothing) Then
                Me.getResellersTopOperationCompleted = AddressOf Me.OngetResellersTopOperationCompleted
            End If
            ' Only the password goes on the wire; the callback and user state are used locally to
            ' route the completion back to this proxy.
            Me.InvokeAsync("getResellersTop", New Object() {password}, Me.getResellersTopOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResellersTopOperationCompleted(ByVal arg As Object)
            ' Without subscribers the completion is silently ignored, which also means any error
            ' from the call is never seen.
            If (Not (Me.getResellersTopCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender passed to handlers is this proxy instance, which lets one handler
                ' serve several proxies.
                RaiseEvent getResellersTopCompleted(Me, New getResellersTopCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellersTotal", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getResellersTotal(ByVal password As String) As System.Data.DataSet
            ' Same request shape as getResellersTop; only the operation name and SOAP action
            ' differ, so the server chooses the result.
            Dim results() As Object = Me.Invoke("getResellersTotal", New Object() {password})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResellersTotalAsync(ByVal password As String)
            ' Forwards with a Nothing user state, which stays Nothing in the event argument.
            Me.getResellersTotalAsync(password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResellersTotalAsync(ByVal password As String, ByVal userState As Object)
            ' The delegate is created lazily; if it were left Nothing, InvokeAsync would have no
            ' callback and the Completed event would never fire.
            If (Me.getResellersTotalOperationCompleted Is Nothing) Then
                Me.getResellersTotalOperationCompleted = AddressOf Me.OngetResellersTotalOperationCompleted
            End If
            ' The argument array has to match the synchronous getResellersTotal call element for
            ' element, because both are serialized against the same operation description.
            Me.InvokeAsync("getResellersTotal", New Object() {password}, Me.getResellersTotalOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResellersTotalOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResellersTotalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event argument type is specific to this operation, so its handlers receive a
                ' DataSet result typed for getResellersTotal.
                RaiseEvent getResellersTotalCompleted(Me, New getResellersTotalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellerInvoices", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getResellerInvoices(ByVal password As String, ByVal ComResellerID As String) As System.Data.DataSet
            ' Arguments are serialized by position: index 0 is the password and index 1 is
            ' ComResellerID, so swapping them would send each value under the wrong element.
            Dim results() As Object = Me.Invoke("getResellerInvoices", New Object() {password, ComResellerID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResellerInvoicesAsync(ByVal password As String, ByVal ComResellerID As String)
            ' Passes both strings through unchanged and adds Nothing as the user state in third
            ' position.
            Me.getResellerInvoicesAsync(password, ComResellerID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResellerInvoicesAsync(ByVal password As String, ByVal ComResellerID As String, ByVal userState As Object)
            If (Me.getResellerInvoicesOperationCompleted Is Nothing) Then
                Me.getResellerInvoicesOperationCompleted = AddressOf Me.OngetResellerInvoicesOperationCompleted
            End If
            ' The array has the same order as the synchronous call: password first, then
            ' ComResellerID.
            Me.InvokeAsync("getResellerInvoices", New Object() {password, ComResellerID}, Me.getResellerInvoicesOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResellerInvoicesOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResellerInvoicesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results still hold the raw response values here; reading the typed result is
                ' left to the event argument class.
                RaiseEvent getResellerInvoicesCompleted(Me, New getResellerInvoicesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRegistration(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As String
            ' All twenty strings are sent in declaration order; for example SKU is index 0, Email
            ' index 3, TrackCode index 18 and ResellerID index 19, and a Nothing argument is
            ' passed as Nothing in its slot.
            Dim results() As Object = Me.Invoke("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID})
            ' The service reply is one string, taken from element 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String)
            ' Nothing is appended as the twenty-first argument, the user state, so this call
            ' relies on the overload below for all of its work.
            Me.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TrialRegistrationAsync(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String, ByVal userState As Object)
            ' This check protects only against creating the delegate twice; concurrent first calls
            ' from several threads may each assign one, and either works.
            If (Me.TrialRegistrationOperationCompleted Is Nothing) Then
                Me.TrialRegistrationOperationCompleted = AddressOf Me.OnTrialRegistrationOperationCompleted
            End If
            ' The same twenty-element array as the synchronous call, followed by the callback and
            ' the caller's token.
            Me.InvokeAsync("TrialRegistration", New Object() {SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID}, Me.TrialRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRegistrationOperationCompleted(ByVal arg As Object)
            If (Not (Me.TrialRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers for TrialRegistrationCompleted get the returned string through the
                ' event argument, together with any error or cancellation.
                RaiseEvent TrialRegistrationCompleted(Me, New TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSendForgottonPassword", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountSendForgottonPassword(ByVal email As String) As Boolean
            ' The one-element array carries only the email value.
            Dim results() As Object = Me.Invoke("AccountSendForgottonPassword", New Object() {email})
            ' The response element is cast to Boolean at run time; a value that cannot convert
            ' raises InvalidCastException instead of returning False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountSendForgottonPasswordAsync(ByVal email As String)
            Me.AccountSendForgottonPasswordAsync(email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountSendForgottonPasswordAsync(ByVal email As String, ByVal userState As Object)
            If (Me.AccountSendForgottonPasswordOperationCompleted Is Nothing) Then
                Me.AccountSendForgottonPasswordOperationCompleted = AddressOf Me.OnAccountSendForgottonPasswordOperationCompleted
            End If
            ' The Boolean result is not returned here; it reaches the caller only through
            ' AccountSendForgottonPasswordCompleted.
            Me.InvokeAsync("AccountSendForgottonPassword", New Object() {email}, Me.AccountSendForgottonPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnAccountSendForgottonPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.AccountSendForgottonPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call still raises the event, with Error set, so subscribers can tell a
                ' failure apart from a False result.
                RaiseEvent AccountSendForgottonPasswordCompleted(Me, New AccountSendForgottonPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSubscriptions", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountSubscriptions(ByVal email As String, ByVal password As String) As System.Data.DataSet
            ' Email and password are sent in that order as elements 0 and 1 of the wrapped
            ' request.
            Dim results() As Object = Me.Invoke("AccountSubscriptions", New Object() {email, password})
            ' Element 0 is the DataSet built from the response; an unexpected type fails the cast
            ' at run time.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountSubscriptionsAsync(ByVal email As String, ByVal password As String)
            ' Forwards with a Nothing user state, leaving the three-argument overload to set up
            ' the callback and start the request.
            Me.AccountSubscriptionsAsync(email, password, Nothing)
        End Sub
        
    End Class
    
End Namespace
