' Turns a SOAP registration web service into client calls. Each remote operation gets a blocking
' Function that sends its arguments through Invoke and casts the first returned element. It also
' gets a pair of Async overloads that start the same request through InvokeAsync, and a private
' handler that turns the finished call into a typed Completed event. On the async path, control
' goes from the Async overload to the base class, which runs the request, then to the handler and
' finally to the event's subscribers. Each operation keeps its own callback delegate field, set on
' first use and then reused, and each handler reads the event's backing field to skip work when
' nobody is subscribed. Option Strict Off allows implicit narrowing conversions and late binding
' anywhere in this file.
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
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback delegate is built only on the first async call of this operation on
            ' this proxy instance. Later calls find the field filled and reuse the same delegate.
            If (Me.ProjectManager10RegisterProductOperationCompleted Is Nothing) Then
                ' AddressOf Me binds the handler to this instance, so the completion always
                ' reports this proxy as the event sender.
                Me.ProjectManager10RegisterProductOperationCompleted = AddressOf Me.OnProjectManager10RegisterProductOperationCompleted
            End If
            ' The operation name must equal the name of the synchronous Function that carries the
            ' SOAP attribute, because the base class looks up the serialization details by that
            ' name. The values go out in array order: contact, then email, then serial. The
            ' userState is handed back in the completion arguments and is also the key that
            ' CancelAsync uses to find this pending call.
            Me.InvokeAsync("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ProjectManager10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class finishes a request started by
        ''' ProjectManager10RegisterProductAsync, and receives the completion data typed only as
        ''' Object.
        ''' </summary>
        Private Sub OnProjectManager10RegisterProductOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is Nothing while no handler is attached. Checking
            ' it first skips the cast and the allocation of event arguments when nobody listens.
            If (Not (Me.ProjectManager10RegisterProductCompletedEvent) Is Nothing) Then
                ' The cast expects the base class to pass InvokeCompletedEventArgs; any other
                ' object would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are all copied into the typed arguments,
                ' so subscribers can check Error and Cancelled before they use the reply.
                RaiseEvent ProjectManager10RegisterProductCompleted(Me, New ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/SocialNetworking10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SocialNetworking10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks until the server answers. Invoke serializes the three values, in order, as
            ' child elements of the wrapped request, and throws a SoapException when the service
            ' returns a fault.
            Dim results() As Object = Me.Invoke("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' With the Wrapped parameter style the single return value arrives as element 0 of the
            ' results array. A Nothing element yields Nothing as the string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with a Nothing userState. To tag a call with a state that comes back in the
            ' completion event, use the four-argument overload instead.
            Me.SocialNetworking10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SocialNetworking10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' This operation has its own delegate field, separate from the other operations'
            ' fields, so each completion reaches only its own handler.
            If (Me.SocialNetworking10RegisterProductOperationCompleted Is Nothing) Then
                Me.SocialNetworking10RegisterProductOperationCompleted = AddressOf Me.OnSocialNetworking10RegisterProductOperationCompleted
            End If
            ' Several calls can be in flight at once; the userState of each is returned unchanged
            ' in its completion arguments, so callers can match replies to requests.
            Me.InvokeAsync("SocialNetworking10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.SocialNetworking10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnSocialNetworking10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Testing the backing field instead of the event avoids building
            ' SocialNetworking10RegisterProductCompletedEventArgs when no handler was added.
            If (Not (Me.SocialNetworking10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers run in the synchronization context that was current when InvokeAsync
                ' was called, because the base class posts the callback there. In a Windows Forms
                ' application that is the UI thread.
                RaiseEvent SocialNetworking10RegisterProductCompleted(Me, New SocialNetworking10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/Impact10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Impact10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Takes the same three arguments as the earlier registration calls; only the operation
            ' name, and therefore the SOAP action sent, differs.
            Dim results() As Object = Me.Invoke("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' A reply whose first element is not a string would throw InvalidCastException at this
            ' cast.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' A convenience overload that fills userState with Nothing and delegates to the full
            ' overload below.
            Me.Impact10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Impact10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Because the delegate is cached per instance, replacing the handler method would
            ' require clearing this field as well; otherwise existing instances keep the old
            ' target.
            If (Me.Impact10RegisterProductOperationCompleted Is Nothing) Then
                Me.Impact10RegisterProductOperationCompleted = AddressOf Me.OnImpact10RegisterProductOperationCompleted
            End If
            ' The array order (contact, email, serial) must match the Function's parameter list.
            ' Swapping two entries would send each value under the other's element name.
            Me.InvokeAsync("Impact10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.Impact10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpact10RegisterProductOperationCompleted(ByVal arg As Object)
            ' When no subscriber exists, the finished call is dropped silently, including any
            ' Error it carried.
            If (Not (Me.Impact10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the reply through Impact10RegisterProductCompletedEventArgs
                ' rather than through the raw Results array.
                RaiseEvent Impact10RegisterProductCompleted(Me, New Impact10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV4RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV4RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String) As String
            ' Adds PluginMode as a fourth value after the serial, at index 3 of the request array;
            ' the three shared values keep indexes 0 to 2.
            Dim results() As Object = Me.Invoke("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode})
            ' The return value is element 0 whatever the number of parameters sent, since the
            ' reply wraps only one result.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String)
            ' Passes its four request values unchanged and appends Nothing as the fifth argument,
            ' userState.
            Me.ImpactV4RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV4RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal userState As Object)
            ' The completion delegate is created only if the field is still Nothing, so repeated
            ' calls do not allocate a new delegate each time.
            If (Me.ImpactV4RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV4RegisterProductOperationCompleted = AddressOf Me.OnImpactV4RegisterProductOperationCompleted
            End If
            ' The four values are sent in the same order as in the blocking call, so PluginMode
            ' again lands at index 3.
            Me.InvokeAsync("ImpactV4RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode}, Me.ImpactV4RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV4RegisterProductOperationCompleted(ByVal arg As Object)
            ' The completed event is raised only when at least one handler is attached to it.
            If (Not (Me.ImpactV4RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments are built from the same four fields for every operation, so
                ' the pattern here matches all the other handlers in this class.
                RaiseEvent ImpactV4RegisterProductCompleted(Me, New ImpactV4RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String) As String
            ' Eight values go out: the four that ImpactV4RegisterProduct sends, then fingerprint
            ' at index 4 and hostName, hostEntry and hostGuid at indexes 5 to 7.
            Dim results() As Object = Me.Invoke("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid})
            ' Even with eight inputs, only one string comes back, read from element 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String)
            ' The full overload takes nine arguments: the eight request values plus userState,
            ' which is Nothing here.
            Me.ImpactV5RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV5RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal userState As Object)
            ' The field for ImpactV5 is independent of the one for ImpactV4, so a completion of
            ' one operation never raises the other's event.
            If (Me.ImpactV5RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV5RegisterProductOperationCompleted = AddressOf Me.OnImpactV5RegisterProductOperationCompleted
            End If
            ' The array must list all eight values in signature order. Leaving hostGuid out would
            ' make the request disagree with the method's parameter list.
            Me.InvokeAsync("ImpactV5RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid}, Me.ImpactV5RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5RegisterProductOperationCompleted(ByVal arg As Object)
            ' Reads the backing field of ImpactV5RegisterProductCompleted rather than the event
            ' itself, so no handler runs when the list is empty.
            If (Not (Me.ImpactV5RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed through, so a caller that started several ImpactV5
                ' registrations can tell which one finished.
                RaiseEvent ImpactV5RegisterProductCompleted(Me, New ImpactV5RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String) As String
            ' MoveLicense is the ninth value, at index 8, after the eight values that
            ' ImpactV5RegisterProduct sends. As the parameter is a String, any flag meaning it
            ' carries travels as text.
            Dim results() As Object = Me.Invoke("ImpactV6RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense})
            ' The cast to String here is the only conversion of the reply; no parsing of its
            ' content happens in this class.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String)
            ' Appends Nothing as userState after the nine request values and forwards them to the
            ' ten-argument overload.
            Me.ImpactV6RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String, ByVal userState As Object)
            If (Me.ImpactV6RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV6RegisterProductOperationCompleted = AddressOf Me.OnImpactV6RegisterProductOperationCompleted
            End If
            ' Nine values in the order of the signature, with MoveLicense last at index 8, and
            ' this operation's own cached callback.
            Me.InvokeAsync("ImpactV6RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense}, Me.ImpactV6RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV6RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips all work when ImpactV6RegisterProductCompleted has no handlers.
            If (Not (Me.ImpactV6RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data into ImpactV6RegisterProductCompletedEventArgs before
                ' raising the event.
                RaiseEvent ImpactV6RegisterProductCompleted(Me, New ImpactV6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String) As String
            ' Carries ProductSKU as the fourth value in place of PluginMode; as elsewhere, only
            ' the first result element is returned, as a string.
            Dim results() As Object = Me.Invoke("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductSKU})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String)
            ' Forwards the four request values with a Nothing userState.
            Me.UnRegisterProductAsync(sContact, semail, SerialNumber, ProductSKU, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String, ByVal userState As Object)
            If (Me.UnRegisterProductOperationCompleted Is Nothing) Then
                Me.UnRegisterProductOperationCompleted = AddressOf Me.OnUnRegisterProductOperationCompleted
            End If
            ' The values are sent in the same order as in the blocking UnRegisterProduct, with
            ' ProductSKU at index 3.
            Me.InvokeAsync("UnRegisterProduct", New Object() {sContact, semail, SerialNumber, ProductSKU}, Me.UnRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers learn the outcome of the unregistration through
                ' UnRegisterProductCompletedEventArgs and its Error and Cancelled fields.
                RaiseEvent UnRegisterProductCompleted(Me, New UnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV7RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String) As String
            ' Sends the same nine values in the same order as ImpactV6RegisterProduct; only the
            ' operation name and the SOAP action differ.
            Dim results() As Object = Me.Invoke("ImpactV7RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV7RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String)
            ' Adds a Nothing userState and forwards to the ten-argument
            ' ImpactV7RegisterProductAsync.
            Me.ImpactV7RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV7RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String, ByVal userState As Object)
            If (Me.ImpactV7RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV7RegisterProductOperationCompleted = AddressOf Me.OnImpactV7RegisterProductOperationCompleted
            End If
            ' Uses the delegate cached in ImpactV7RegisterProductOperationCompleted, which is set
            ' just above if it was still Nothing.
            Me.InvokeAsync("ImpactV7RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense}, Me.ImpactV7RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV7RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV7RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImpactV7RegisterProductCompleted with the copied results, error,
                ' cancellation flag and user state.
                RaiseEvent ImpactV7RegisterProductCompleted(Me, New ImpactV7RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7RegisterProductWeb", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV7RegisterProductWeb(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String) As String
            ' Unlike the other registration calls, no contact or email is sent. SerialNumber leads
            ' at index 0, followed by webprint, webname and ProductSKU at indexes 1 to 3.
            Dim results() As Object = Me.Invoke("ImpactV7RegisterProductWeb", New Object() {SerialNumber, webprint, webname, ProductSKU})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV7RegisterProductWebAsync(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String)
            ' Supplies Nothing as userState for callers that do not need to tell calls apart.
            Me.ImpactV7RegisterProductWebAsync(SerialNumber, webprint, webname, ProductSKU, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV7RegisterProductWebAsync(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String, ByVal userState As Object)
            If (Me.ImpactV7RegisterProductWebOperationCompleted Is Nothing) Then
                Me.ImpactV7RegisterProductWebOperationCompleted = AddressOf Me.OnImpactV7RegisterProductWebOperationCompleted
            End If
            ' The array keeps SerialNumber first, matching this operation's own signature rather
            ' than the contact-first order used by most other calls.
            Me.InvokeAsync("ImpactV7RegisterProductWeb", New Object() {SerialNumber, webprint, webname, ProductSKU}, Me.ImpactV7RegisterProductWebOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV7RegisterProductWebOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV7RegisterProductWebCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Converts the completion data into ImpactV7RegisterProductWebCompletedEventArgs
                ' for the web registration subscribers.
                RaiseEvent ImpactV7RegisterProductWebCompleted(Me, New ImpactV7RegisterProductWebCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProductv7", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProductv7(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String) As String
            ' Takes the same argument list as UnRegisterProduct. The two are distinguished only by
            ' the operation name and the SOAP action in the attribute.
            Dim results() As Object = Me.Invoke("UnRegisterProductv7", New Object() {sContact, semail, SerialNumber, ProductSKU})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductv7Async(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String)
            ' Forwards to the five-argument overload with a Nothing userState.
            Me.UnRegisterProductv7Async(sContact, semail, SerialNumber, ProductSKU, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductv7Async(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String, ByVal userState As Object)
            If (Me.UnRegisterProductv7OperationCompleted Is Nothing) Then
                Me.UnRegisterProductv7OperationCompleted = AddressOf Me.OnUnRegisterProductv7OperationCompleted
            End If
            ' Sends contact, email, serial and ProductSKU in that order, under the operation name
            ' UnRegisterProductv7.
            Me.InvokeAsync("UnRegisterProductv7", New Object() {sContact, semail, SerialNumber, ProductSKU}, Me.UnRegisterProductv7OperationCompleted, userState)
        End Sub
        
        Private Sub OnUnRegisterProductv7OperationCompleted(ByVal arg As Object)
            If (Not (Me.UnRegisterProductv7CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises UnRegisterProductv7Completed, which is separate from
                ' UnRegisterProductCompleted, so handlers must attach to the event that matches
                ' the call they started.
                RaiseEvent UnRegisterProductv7Completed(Me, New UnRegisterProductv7CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV5GetFingerPrint(ByVal SerialNumber As String) As String
            ' Sends only the serial number, as the single element of the request array; the string
            ' reply is taken from element 0.
            Dim results() As Object = Me.Invoke("ImpactV5GetFingerPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String)
            ' The one-argument form; it passes Nothing as userState.
            Me.ImpactV5GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV5GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV5GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV5GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV5GetFingerPrintOperationCompleted
            End If
            ' A one-element request array, with SerialNumber at index 0.
            Me.InvokeAsync("ImpactV5GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV5GetFingerPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV5GetFingerPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV5GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read the returned string through
                ' ImpactV5GetFingerPrintCompletedEventArgs.
                RaiseEvent ImpactV5GetFingerPrintCompleted(Me, New ImpactV5GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV6GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV6GetFingerPrint(ByVal SerialNumber As String) As String
            ' Same single serial argument as ImpactV5GetFingerPrint; the operation name decides
            ' which service method answers.
            Dim results() As Object = Me.Invoke("ImpactV6GetFingerPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV6GetFingerPrintAsync(ByVal SerialNumber As String)
            ' Forwards with a Nothing userState to the two-argument overload.
            Me.ImpactV6GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV6GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV6GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV6GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV6GetFingerPrintOperationCompleted
            End If
            ' Starts the request with its own cached callback, so it completes through
            ' OnImpactV6GetFingerPrintOperationCompleted.
            Me.InvokeAsync("ImpactV6GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV6GetFingerPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV6GetFingerPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV6GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds ImpactV6GetFingerPrintCompletedEventArgs only after the subscriber check
                ' has passed.
                RaiseEvent ImpactV6GetFingerPrintCompleted(Me, New ImpactV6GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV7GetFingerPrint(ByVal SerialNumber As String) As String
            ' Blocking lookup by serial number; network problems surface as exceptions from Invoke
            ' rather than as a return value.
            Dim results() As Object = Me.Invoke("ImpactV7GetFingerPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV7GetFingerPrintAsync(ByVal SerialNumber As String)
            ' Passes Nothing as userState.
            Me.ImpactV7GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV7GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV7GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV7GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV7GetFingerPrintOperationCompleted
            End If
            ' Sends the serial as the only value and registers
            ' OnImpactV7GetFingerPrintOperationCompleted as the completion target.
            Me.InvokeAsync("ImpactV7GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV7GetFingerPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV7GetFingerPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV7GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies Error and Cancelled along with the result, so subscribers must check them
                ' before they trust the fingerprint.
                RaiseEvent ImpactV7GetFingerPrintCompleted(Me, New ImpactV7GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetWebPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV7GetWebPrint(ByVal SerialNumber As String) As String
            ' Takes the serial number and returns a string; it follows the same single-argument
            ' pattern as the fingerprint lookups.
            Dim results() As Object = Me.Invoke("ImpactV7GetWebPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV7GetWebPrintAsync(ByVal SerialNumber As String)
            ' Forwards with a Nothing userState.
            Me.ImpactV7GetWebPrintAsync(SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ImpactV7GetWebPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV7GetWebPrintOperationCompleted Is Nothing) Then
                Me.ImpactV7GetWebPrintOperationCompleted = AddressOf Me.OnImpactV7GetWebPrintOperationCompleted
            End If
            ' Starts ImpactV7GetWebPrint asynchronously, with the serial at index 0 of the request
            ' array.
            Me.InvokeAsync("ImpactV7GetWebPrint", New Object() {SerialNumber}, Me.ImpactV7GetWebPrintOperationCompleted, userState)
        End Sub
        
        Private Sub OnImpactV7GetWebPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV7GetWebPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImpactV7GetWebPrintCompleted with the wrapped completion data.
                RaiseEvent ImpactV7GetWebPrintCompleted(Me, New ImpactV7GetWebPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetSubscriptionStatus", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV7GetSubscriptionStatus(ByVal SerialNumber As String) As System.Data.DataTable
            ' Here the first result element is deserialized into a DataTable, because Invoke reads
            ' the reply according to the Function's declared return type.
            Dim results() As Object = Me.Invoke("ImpactV7GetSubscriptionStatus", New Object() {SerialNumber})
            ' CType to DataTable throws InvalidCastException if element 0 holds any other type; a
            ' Nothing element yields Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ImpactV7GetSubscriptionStatusAsync(ByVal SerialNumber As String)
            ' Forwards the serial number with a Nothing userState to the two-argument
            ' ImpactV7GetSubscriptionStatusAsync.
            Me.ImpactV7GetSubscriptionStatusAsync(SerialNumber, Nothing)
        End Sub
        
    End Class
    
End Namespace
