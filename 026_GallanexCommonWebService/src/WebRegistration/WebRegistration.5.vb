' Wraps a SOAP registration service as a client proxy. It covers account queries, account creation
' and product serial registration. A blocking method passes its arguments, in signature order, to
' the base class Invoke under its own operation name, then casts element 0 of the returned array
' to the declared return type. An Async overload first stores a completion callback in a
' per-operation field, then starts InvokeAsync with the same operation name and an optional
' userState. When the call ends, the matching On...OperationCompleted method unpacks the
' InvokeCompletedEventArgs and raises that operation's Completed event, but only if a handler is
' attached at that moment.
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
        Public Overloads Sub AccountSubscriptionsAsync(ByVal email As String, ByVal password As String, ByVal userState As Object)
            ' The callback delegate is created on first use and kept in a field, so later calls
            ' reuse the same SendOrPostCallback instead of building a new one each time.
            If (Me.AccountSubscriptionsOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so the completion runs against the proxy that
                ' started the call and raises this proxy's event.
                Me.AccountSubscriptionsOperationCompleted = AddressOf Me.OnAccountSubscriptionsOperationCompleted
            End If
            ' The string names the operation whose SOAP metadata the base class looks up, so it
            ' must match a method of this class that carries the SOAP attribute. userState travels
            ' with the call and returns unchanged as the completion's UserState.
            Me.InvokeAsync("AccountSubscriptions", New Object() {email, password}, Me.AccountSubscriptionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether the call succeeded, returned a SOAP fault,
        ''' failed in transport or was cancelled; the outcome arrives inside arg rather than as a
        ''' thrown exception.
        ''' </summary>
        Private Sub OnAccountSubscriptionsOperationCompleted(ByVal arg As Object)
            ' AccountSubscriptionsCompletedEvent is the hidden field Visual Basic creates for the
            ' AccountSubscriptionsCompleted event. It is Nothing while no handler is attached, and
            ' in that case the result is dropped without notice. Not binds looser than Is, so this
            ' reads as "field IsNot Nothing".
            If (Not (Me.AccountSubscriptionsCompletedEvent) Is Nothing) Then
                ' The base class hands the callback an Object, and this cast restores its
                ' InvokeCompletedEventArgs type so the four outcome fields can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. The
                ' handler, not this method, decides how to treat a failed or cancelled call.
                RaiseEvent AccountSubscriptionsCompleted(Me, New AccountSubscriptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSubscriptionsV8", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountSubscriptionsV8(ByVal email As String, ByVal password As String) As System.Data.DataSet
            ' Invoke blocks until the response arrives. It writes the array as child elements of
            ' the wrapped request in the order given, and surfaces a service fault as a
            ' SoapException thrown to the caller.
            Dim results() As Object = Me.Invoke("AccountSubscriptionsV8", New Object() {email, password})
            ' Element 0 holds the operation's return value; if it is Nothing, CType passes Nothing
            ' through to the caller rather than throwing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountSubscriptionsV8Async(ByVal email As String, ByVal password As String)
            ' Passing Nothing as userState leaves callers unable to tell overlapping calls apart.
            ' The base class tracks outstanding asynchronous calls by their userState, so
            ' concurrent calls need distinct state objects.
            Me.AccountSubscriptionsV8Async(email, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountSubscriptionsV8Async(ByVal email As String, ByVal password As String, ByVal userState As Object)
            ' V8 has its own callback field and event, separate from AccountSubscriptions, so a
            ' handler on one never receives the other's results.
            If (Me.AccountSubscriptionsV8OperationCompleted Is Nothing) Then
                ' Created once and reused; later calls skip this branch because the field is
                ' already set.
                Me.AccountSubscriptionsV8OperationCompleted = AddressOf Me.OnAccountSubscriptionsV8OperationCompleted
            End If
            ' With Wrapped parameter style the argument names become XML element names under an
            ' AccountSubscriptionsV8 wrapper in the request namespace. Renaming email or password
            ' in the blocking signature therefore changes what the service receives.
            Me.InvokeAsync("AccountSubscriptionsV8", New Object() {email, password}, Me.AccountSubscriptionsV8OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked through the SendOrPostCallback, which the base class posts via the
        ''' synchronization context current when the call began. In a UI application the event is
        ''' therefore raised on the thread that started the call.
        ''' </summary>
        Private Sub OnAccountSubscriptionsV8OperationCompleted(ByVal arg As Object)
            ' The handler check happens at completion time, not call time, so a handler added
            ' after starting the call but before it finishes still receives the result.
            If (Not (Me.AccountSubscriptionsV8CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy, so one handler shared by several proxies can tell them
                ' apart through its first argument.
                RaiseEvent AccountSubscriptionsV8Completed(Me, New AccountSubscriptionsV8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountNotForResells", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountNotForResells(ByVal email As String, ByVal password As String) As System.Data.DataSet
            ' The two-element array follows the email, password order of the signature. Swapping
            ' the entries would send each value under the other's element name.
            Dim results() As Object = Me.Invoke("AccountNotForResells", New Object() {email, password})
            ' A DataSet crosses SOAP as schema plus diffgram, and the serializer rebuilds it from
            ' the response, so each call yields a DataSet built for that call.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountNotForResellsAsync(ByVal email As String, ByVal password As String)
            ' Forwards with no user state, so the completion's UserState will be Nothing.
            Me.AccountNotForResellsAsync(email, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountNotForResellsAsync(ByVal email As String, ByVal password As String, ByVal userState As Object)
            ' The field persists on the proxy, so once it is set this branch is skipped on every
            ' later call to this overload.
            If (Me.AccountNotForResellsOperationCompleted Is Nothing) Then
                Me.AccountNotForResellsOperationCompleted = AddressOf Me.OnAccountNotForResellsOperationCompleted
            End If
            ' The operation name must equal the one used by the blocking AccountNotForResells
            ' method, so both the blocking and asynchronous paths reach the same SOAP action.
            Me.InvokeAsync("AccountNotForResells", New Object() {email, password}, Me.AccountNotForResellsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because SendOrPostCallback delivers a single untyped argument.
        ''' </summary>
        Private Sub OnAccountNotForResellsOperationCompleted(ByVal arg As Object)
            ' Without an attached AccountNotForResellsCompleted handler, the finished call's
            ' DataSet or error is discarded here.
            If (Not (Me.AccountNotForResellsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw Results array, whose element 0 is the DataSet the
                ' blocking method would have returned.
                RaiseEvent AccountNotForResellsCompleted(Me, New AccountNotForResellsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountNotForResellsV8", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountNotForResellsV8(ByVal email As String, ByVal password As String) As System.Data.DataSet
            ' V8 is a separate SOAP action from AccountNotForResells, yet its arguments and
            ' DataSet return have the same shape; only the action and wrapper element name differ.
            Dim results() As Object = Me.Invoke("AccountNotForResellsV8", New Object() {email, password})
            ' Same cast as the non-V8 method; a Nothing element comes back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountNotForResellsV8Async(ByVal email As String, ByVal password As String)
            ' Convenience overload; callers needing to correlate or cancel should use the
            ' userState overload below.
            Me.AccountNotForResellsV8Async(email, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountNotForResellsV8Async(ByVal email As String, ByVal password As String, ByVal userState As Object)
            ' This is a per-operation field; the non-V8 variant keeps its own, so their
            ' completions never cross.
            If (Me.AccountNotForResellsV8OperationCompleted Is Nothing) Then
                Me.AccountNotForResellsV8OperationCompleted = AddressOf Me.OnAccountNotForResellsV8OperationCompleted
            End If
            ' The userState given here is also the key the base class uses if CancelAsync is later
            ' called for this call.
            Me.InvokeAsync("AccountNotForResellsV8", New Object() {email, password}, Me.AccountNotForResellsV8OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised after a V8 call completes; a cancelled call arrives with Cancelled set rather
        ''' than being skipped.
        ''' </summary>
        Private Sub OnAccountNotForResellsV8OperationCompleted(ByVal arg As Object)
            ' The event field is read once here; handlers attached after this check do not see
            ' this result.
            If (Not (Me.AccountNotForResellsV8CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error carries any exception from the asynchronous call, so the handler sees the
                ' failure that the blocking V8 method would have thrown.
                RaiseEvent AccountNotForResellsV8Completed(Me, New AccountNotForResellsV8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountExists", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountExists(ByVal email As String) As Boolean
            ' Sends only the email, unlike the other account operations, so the request wrapper
            ' contains one child element.
            Dim results() As Object = Me.Invoke("AccountExists", New Object() {email})
            ' A response holding true arrives as a boxed True in results(0) and unboxes to True.
            ' Under Option Strict Off a Nothing element converts to False instead of throwing, so
            ' False also covers an empty result.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountExistsAsync(ByVal email As String)
            ' Starts the check with no user state attached.
            Me.AccountExistsAsync(email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountExistsAsync(ByVal email As String, ByVal userState As Object)
            ' Shares the create-once pattern of the other operations; the field is specific to
            ' AccountExists.
            If (Me.AccountExistsOperationCompleted Is Nothing) Then
                Me.AccountExistsOperationCompleted = AddressOf Me.OnAccountExistsOperationCompleted
            End If
            ' The one-element array must stay in step with the blocking method's array, since both
            ' are mapped to the same parameter list by position.
            Me.InvokeAsync("AccountExists", New Object() {email}, Me.AccountExistsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's generic completion into the AccountExistsCompleted event.
        ''' </summary>
        Private Sub OnAccountExistsOperationCompleted(ByVal arg As Object)
            ' No handler means no notification; attach to AccountExistsCompleted before calling
            ' AccountExistsAsync.
            If (Not (Me.AccountExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean reply sits in the passed-through Results array, at the same element
                ' 0 the blocking method reads.
                RaiseEvent AccountExistsCompleted(Me, New AccountExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountType", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountType(ByVal email As String, ByVal password As String) As Integer
            ' Same email and password shape as the account DataSet queries, but the reply is a
            ' single Integer.
            Dim results() As Object = Me.Invoke("AccountType", New Object() {email, password})
            ' If the service replies 3, results(0) holds a boxed Integer 3 and CType unboxes it to
            ' 3. A Nothing element converts to 0 under Visual Basic rules, so a 0 here cannot be
            ' told apart from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountTypeAsync(ByVal email As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.AccountTypeAsync(email, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountTypeAsync(ByVal email As String, ByVal password As String, ByVal userState As Object)
            ' Lazy creation of the AccountType callback; later calls skip this branch.
            If (Me.AccountTypeOperationCompleted Is Nothing) Then
                Me.AccountTypeOperationCompleted = AddressOf Me.OnAccountTypeOperationCompleted
            End If
            ' Uses the same operation name as the blocking AccountType method, so both paths share
            ' one SOAP action and parameter map.
            Me.InvokeAsync("AccountType", New Object() {email, password}, Me.AccountTypeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for AccountType; arg is the base class's InvokeCompletedEventArgs boxed as
        ''' Object.
        ''' </summary>
        Private Sub OnAccountTypeOperationCompleted(ByVal arg As Object)
            ' Skips raising when nothing is subscribed, leaving the Integer result unobserved.
            If (Not (Me.AccountTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer reply is passed on in Results without conversion; no cast happens on
                ' the asynchronous path.
                RaiseEvent AccountTypeCompleted(Me, New AccountTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountCreate", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AccountCreate(ByVal email As String, ByVal firstname As String, ByVal lastname As String, ByVal company As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal postcode As String, ByVal country As String, ByVal phone As String, ByVal password As String) As Integer
            ' All eleven arguments go in signature order, email first and password last. Invoke
            ' maps them to parameters by position, so adding a field means changing the signature,
            ' this array and the Async array together.
            Dim results() As Object = Me.Invoke("AccountCreate", New Object() {email, firstname, lastname, company, address, city, state, postcode, country, phone, password})
            ' For example, a reply of 42 arrives boxed in results(0) and returns 42; a Nothing
            ' element would return 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AccountCreateAsync(ByVal email As String, ByVal firstname As String, ByVal lastname As String, ByVal company As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal postcode As String, ByVal country As String, ByVal phone As String, ByVal password As String)
            ' Forwards all eleven values unchanged and appends Nothing as userState.
            Me.AccountCreateAsync(email, firstname, lastname, company, address, city, state, postcode, country, phone, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AccountCreateAsync(ByVal email As String, ByVal firstname As String, ByVal lastname As String, ByVal company As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal postcode As String, ByVal country As String, ByVal phone As String, ByVal password As String, ByVal userState As Object)
            ' AccountCreate keeps its own callback field, separate from every query operation's.
            If (Me.AccountCreateOperationCompleted Is Nothing) Then
                Me.AccountCreateOperationCompleted = AddressOf Me.OnAccountCreateOperationCompleted
            End If
            ' Same eleven values in the same order as the blocking call's array. If the two arrays
            ' drift apart, the asynchronous path sends fields under the wrong element names.
            Me.InvokeAsync("AccountCreate", New Object() {email, firstname, lastname, company, address, city, state, postcode, country, phone, password}, Me.AccountCreateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for AccountCreate; raises AccountCreateCompleted only when a handler is
        ''' present.
        ''' </summary>
        Private Sub OnAccountCreateOperationCompleted(ByVal arg As Object)
            ' The handler list is read at completion time, so subscribing late but before the
            ' reply still works.
            If (Not (Me.AccountCreateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState lets a handler match this completion to the AccountCreateAsync call
                ' that started it.
                RaiseEvent AccountCreateCompleted(Me, New AccountCreateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivememoryManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Product registrations share one shape: contact, email and serial number in, a String
            ' reply out. The SOAP action and wrapper element name decide which remote method
            ' handles the serial.
            Dim results() As Object = Me.Invoke("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' A String result passes through CType unchanged; a Nothing element stays Nothing
            ' rather than becoming an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Starts registration with no user state.
            Me.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ActivememoryManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Each product has its own callback field, so completions for different products are
            ' never mixed.
            If (Me.ActivememoryManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.ActivememoryManagerRegisterProductOperationCompleted = AddressOf Me.OnActivememoryManagerRegisterProductOperationCompleted
            End If
            ' The array order sContact, semail, SerialNumber must match the blocking method's
            ' parameter order.
            Me.InvokeAsync("ActivememoryManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ActivememoryManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for this product's registration; handlers read the String reply from the
        ''' args' Results.
        ''' </summary>
        Private Sub OnActivememoryManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the reply and any error are discarded.
            If (Not (Me.ActivememoryManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivememoryManagerRegisterProductCompleted(Me, New ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NetworkVersionRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Same three-argument shape as the other product registrations; only the SOAP action
            ' differs.
            Dim results() As Object = Me.Invoke("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's String as is, with no trimming or parsing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState.
            Me.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub NetworkVersionRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazily creates the NetworkVersion callback; it is reused on later calls.
            If (Me.NetworkVersionRegisterProductOperationCompleted Is Nothing) Then
                Me.NetworkVersionRegisterProductOperationCompleted = AddressOf Me.OnNetworkVersionRegisterProductOperationCompleted
            End If
            ' Operation name and arguments mirror the blocking NetworkVersionRegisterProduct call.
            Me.InvokeAsync("NetworkVersionRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.NetworkVersionRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises NetworkVersionRegisterProductCompleted after the call ends, including on failure
        ''' or cancellation.
        ''' </summary>
        Private Sub OnNetworkVersionRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.NetworkVersionRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set instead of a thrown exception when the call failed.
                RaiseEvent NetworkVersionRegisterProductCompleted(Me, New NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Parameter names sContact, semail and SerialNumber are XML element names under the
            ' wrapped style, so they cannot be renamed without changing the request.
            Dim results() As Object = Me.Invoke("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Nothing in results(0) is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with no user state.
            Me.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CalendarViewPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The CalendarViewPlus callback is created once and reused afterwards.
            If (Me.CalendarViewPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlusRegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlusRegisterProductOperationCompleted
            End If
            ' Passing the stored delegate routes completion back to
            ' OnCalendarViewPlusRegisterProductOperationCompleted.
            Me.InvokeAsync("CalendarViewPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked after InvokeAsync completes, on the synchronization context captured at call
        ''' time.
        ''' </summary>
        Private Sub OnCalendarViewPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached.
            If (Not (Me.CalendarViewPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CalendarViewPlusRegisterProductCompleted(Me, New CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTixRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' This is the same call shape as the other registrations, routed to the
            ' LanraTix action.
            Dim results() As Object = Me.Invoke("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The String reply is returned unchanged; Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState.
            Me.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LanraTixRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Uses the LanraTix callback field, not the LanraTix6 one.
            If (Me.LanraTixRegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTixRegisterProductOperationCompleted = AddressOf Me.OnLanraTixRegisterProductOperationCompleted
            End If
            ' The action name here must match the blocking LanraTix method so both paths reach the
            ' same remote method.
            Me.InvokeAsync("LanraTixRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTixRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for LanraTix only; LanraTix6 results arrive through their own handler.
        ''' </summary>
        Private Sub OnLanraTixRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.LanraTixRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the raw Results, Error, Cancelled and UserState of this call.
                RaiseEvent LanraTixRegisterProductCompleted(Me, New LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix6RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' LanraTix6 is a separate action from LanraTix, so a serial number sent
            ' to the wrong one goes to a different remote method.
            Dim results() As Object = Me.Invoke("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Same String pass-through as the other registrations.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with no user state.
            Me.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LanraTix6RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Created once per proxy and reused.
            If (Me.LanraTix6RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix6RegisterProductOperationCompleted = AddressOf Me.OnLanraTix6RegisterProductOperationCompleted
            End If
            ' This delegate is distinct from the LanraTix one, so the two product
            ' completions stay apart.
            Me.InvokeAsync("LanraTix6RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix6RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for LanraTix6 registration calls.
        ''' </summary>
        Private Sub OnLanraTix6RegisterProductOperationCompleted(ByVal arg As Object)
            ' A missing handler means the LanraTix6 reply goes unobserved.
            If (Not (Me.LanraTix6RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy, so one handler can serve several proxies.
                RaiseEvent LanraTix6RegisterProductCompleted(Me, New LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HomePagePlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' HomePagePlus uses the same contact, email and serial argument order as the other
            ' products.
            Dim results() As Object = Me.Invoke("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The String reply passes through; Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState.
            Me.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HomePagePlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The HomePagePlus callback is created on first use only.
            If (Me.HomePagePlusRegisterProductOperationCompleted Is Nothing) Then
                Me.HomePagePlusRegisterProductOperationCompleted = AddressOf Me.OnHomePagePlusRegisterProductOperationCompleted
            End If
            ' The array must match the blocking HomePagePlusRegisterProduct array element for
            ' element.
            Me.InvokeAsync("HomePagePlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.HomePagePlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for HomePagePlus registration calls.
        ''' </summary>
        Private Sub OnHomePagePlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' Raising is skipped if nothing is subscribed.
            If (Not (Me.HomePagePlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HomePagePlusRegisterProductCompleted(Me, New HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ACTMultiLaunchRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' ACTMultiLaunch is its own SOAP action; the arguments are the shared three-string
            ' registration shape.
            Dim results() As Object = Me.Invoke("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the String reply without conversion.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with no user state.
            Me.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ACTMultiLaunchRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The ACTMultiLaunch callback is stored once and reused.
            If (Me.ACTMultiLaunchRegisterProductOperationCompleted Is Nothing) Then
                Me.ACTMultiLaunchRegisterProductOperationCompleted = AddressOf Me.OnACTMultiLaunchRegisterProductOperationCompleted
            End If
            ' The operation name ties this call to the blocking ACTMultiLaunchRegisterProduct
            ' metadata.
            Me.InvokeAsync("ACTMultiLaunchRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ACTMultiLaunchRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for ACTMultiLaunch registration calls.
        ''' </summary>
        Private Sub OnACTMultiLaunchRegisterProductOperationCompleted(ByVal arg As Object)
            ' No handler means no event and no error reported.
            If (Not (Me.ACTMultiLaunchRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ACTMultiLaunchRegisterProductCompleted(Me, New ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' TaskListPlus follows the same registration shape, under its own SOAP action.
            Dim results() As Object = Me.Invoke("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' A Nothing element is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with Nothing as userState.
            Me.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TaskListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The TaskListPlus callback is created on first use.
            If (Me.TaskListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlusRegisterProductOperationCompleted = AddressOf Me.OnTaskListPlusRegisterProductOperationCompleted
            End If
            ' Arguments keep the same order as in the blocking method.
            Me.InvokeAsync("TaskListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for TaskListPlus registration calls.
        ''' </summary>
        Private Sub OnTaskListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler exists at completion time.
            If (Not (Me.TaskListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TaskListPlusRegisterProductCompleted(Me, New TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociatorRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' TheAssociator registration uses the same three-string request and String reply.
            Dim results() As Object = Me.Invoke("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the service's String as is.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Forwards with no user state.
            Me.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TheAssociatorRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' TheAssociator keeps its own callback field, distinct from every other product's.
            If (Me.TheAssociatorRegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociatorRegisterProductOperationCompleted = AddressOf Me.OnTheAssociatorRegisterProductOperationCompleted
            End If
            ' The stored delegate is passed here, so the result comes back through the
            ' TheAssociator callback rather than any other product's.
            Me.InvokeAsync("TheAssociatorRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociatorRegisterProductOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
