' Wraps a SOAP registration service so that each product's registration can be sent either as a
' blocking call or as a background call that reports through an event. For each operation, a
' synchronous function passes sContact, semail and SerialNumber to the inherited Invoke and
' returns the string result. A three-argument Async overload forwards to a four-argument one with
' a Nothing user state. The four-argument overload lazily creates a cached callback delegate and
' starts InvokeAsync, and a private handler turns the library's completion arguments into a typed
' event that is raised only when someone listens. Each operation is tied to the wire only by its
' method-name string and its SoapDocumentMethodAttribute, so the string given to Invoke or
' InvokeAsync must match the attributed method's name exactly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Called by the library when an InvokeAsync started by TheAssociatorRegisterProductAsync
        ''' finishes, on the synchronization context captured when that call began, so a handler
        ''' started from a UI thread runs back on that thread; arg carries the
        ''' InvokeCompletedEventArgs the library built for that call.
        ''' </summary>
        Private Sub OnTheAssociatorRegisterProductOperationCompleted(ByVal arg As Object)
            ' TheAssociatorRegisterProductCompletedEvent is the hidden backing field VB creates
            ' for the event, and testing it first skips the cast and the allocation of event
            ' arguments when no handler is attached.
            If (Not (Me.TheAssociatorRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged; Error is
                ' non-Nothing when the call failed, and UserState is the object given to the
                ' four-argument Async overload, or Nothing when the three-argument overload
                ' started the call.
                RaiseEvent TheAssociatorRegisterProductCompleted(Me, New TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument is the SOAPAction value sent with the request; Literal use with
        ''' Wrapped style sends one element named TheLookupManagerRegisterProduct in the request
        ''' namespace, holding child elements named sContact, semail and SerialNumber in that order,
        ''' so renaming a parameter changes the message the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheLookupManagerRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheLookupManagerRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke looks up this function's SOAP metadata by the name string, serializes the
            ' array as the three parameters in declaration order, posts the request and blocks
            ' until the reply arrives; a SOAP fault or transport failure surfaces as an exception
            ' thrown from this line.
            Dim results() As Object = Me.Invoke("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The operation's return value is the first element of results, for example a reply
            ' array holding "X" yields "X"; CType of a Nothing element gives Nothing, so a reply
            ' without a value reaches the caller as Nothing rather than failing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so calls started through this overload cannot be told apart
        ''' by state in the completion event or singled out for CancelAsync.
        ''' </summary>
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheLookupManagerRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheLookupManagerRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The delegate is built on the first asynchronous call and kept in the field, so every
            ' later call hands InvokeAsync the same callback instead of allocating a new one.
            If (Me.TheLookupManagerRegisterProductOperationCompleted Is Nothing) Then
                Me.TheLookupManagerRegisterProductOperationCompleted = AddressOf Me.OnTheLookupManagerRegisterProductOperationCompleted
            End If
            ' InvokeAsync returns at once and sends the request in the background; when it ends,
            ' OnTheLookupManagerRegisterProductOperationCompleted receives the outcome, and
            ' userState is the same key that CancelAsync takes to cancel this particular call.
            Me.InvokeAsync("TheLookupManagerRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheLookupManagerRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the LookupManager operation; it runs only through the cached
        ''' delegate set up in the four-argument Async overload.
        ''' </summary>
        Private Sub OnTheLookupManagerRegisterProductOperationCompleted(ByVal arg As Object)
            ' No listener means no work: the cast and the event-argument object are both skipped
            ' when the event's backing field is Nothing.
            If (Not (Me.TheLookupManagerRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event hands the raw Results array on unopened, so reading the returned
                ' string is left to the event-argument class rather than done here.
                RaiseEvent TheLookupManagerRegisterProductCompleted(Me, New TheLookupManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wire shape as the other operations, differing only in action URI and wrapper
        ''' element name; the request and response namespaces must match the service's contract, or
        ''' the reply will not deserialize.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResearchAssistantRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string must equal this function's name, because Invoke resolves the SOAP
            ' metadata from it; a mismatched string would send the ResearchAssistant arguments
            ' under another operation's action.
            Dim results() As Object = Me.Invoke("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Element zero of the results array holds the returned string; Nothing comes back
            ' unchanged when the service sends no value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three-argument overload that delegates to the four-argument one, passing Nothing as the
        ''' state.
        ''' </summary>
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub ResearchAssistantRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazy creation of the callback: only the first asynchronous ResearchAssistant call
            ' assigns the field, and every later call reuses it.
            If (Me.ResearchAssistantRegisterProductOperationCompleted Is Nothing) Then
                Me.ResearchAssistantRegisterProductOperationCompleted = AddressOf Me.OnResearchAssistantRegisterProductOperationCompleted
            End If
            ' Arguments are packed in the same order as in the synchronous function, since the
            ' wrapper element lists its children in parameter order.
            Me.InvokeAsync("ResearchAssistantRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.ResearchAssistantRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the library's completion data for a ResearchAssistant call and turns it into
        ''' the strongly typed ResearchAssistantRegisterProductCompleted event.
        ''' </summary>
        Private Sub OnResearchAssistantRegisterProductOperationCompleted(ByVal arg As Object)
            ' The backing field of the event is Nothing until a handler is added, so completions
            ' with no subscriber are dropped here.
            If (Not (Me.ResearchAssistantRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when the call was stopped through CancelAsync with the
                ' matching userState.
                RaiseEvent ResearchAssistantRegisterProductCompleted(Me, New ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The OpportunityListPlus action and element name are distinct from OpportunityListPlus10
        ''' further down; the two are separate service operations despite the shared prefix.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlusRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocking call: the thread waits here for the full round trip, and any fault from the
            ' service is thrown to the caller.
            Dim results() As Object = Me.Invoke("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The returned string comes straight from the first result slot without any further
            ' checking.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state to the overload that does the actual dispatch.
        ''' </summary>
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlusRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Assigned once per proxy instance; the field keeps the delegate that points at this
            ' instance's handler.
            If (Me.OpportunityListPlusRegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlusRegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlusRegisterProductOperationCompleted
            End If
            ' Starts the OpportunityListPlus request in the background; the outcome arrives
            ' through OnOpportunityListPlusRegisterProductOperationCompleted.
            Me.InvokeAsync("OpportunityListPlusRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlusRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the untyped completion object for the OpportunityListPlus operation into its
        ''' typed event.
        ''' </summary>
        Private Sub OnOpportunityListPlusRegisterProductOperationCompleted(ByVal arg As Object)
            ' With no handler attached, nothing further happens and the result is discarded.
            If (Not (Me.OpportunityListPlusRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The state object is returned unchanged, which lets a caller that started several
                ' requests match each completion to its own request.
                RaiseEvent OpportunityListPlusRegisterProductCompleted(Me, New OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EmailTemplateButton registration uses the same three-string contract; only the action
        ''' URI and wrapper element name differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailTemplateButtonRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string routes Invoke to this method's attribute and therefore to the
            ' EmailTemplateButton action.
            Dim results() As Object = Me.Invoke("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the single string the service sends back, or Nothing if it sends none.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand overload: the call proceeds with Nothing as its user state.
        ''' </summary>
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub EmailTemplateButtonRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' First use creates the delegate, and later calls reuse it.
            If (Me.EmailTemplateButtonRegisterProductOperationCompleted Is Nothing) Then
                Me.EmailTemplateButtonRegisterProductOperationCompleted = AddressOf Me.OnEmailTemplateButtonRegisterProductOperationCompleted
            End If
            ' The request is queued without blocking, and the reply is handled by
            ' OnEmailTemplateButtonRegisterProductOperationCompleted.
            Me.InvokeAsync("EmailTemplateButtonRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.EmailTemplateButtonRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion adapter for EmailTemplateButton, invoked through the delegate cached in the
        ''' field above.
        ''' </summary>
        Private Sub OnEmailTemplateButtonRegisterProductOperationCompleted(ByVal arg As Object)
            ' Testing the backing field avoids the cast and the allocation when nobody subscribes.
            If (Not (Me.EmailTemplateButtonRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied through so the subscriber sees exactly
                ' what InvokeAsync reported.
                RaiseEvent EmailTemplateButtonRegisterProductCompleted(Me, New EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GallanexToolkit10RunTime, GallanexToolkit10Lite, GallanexToolkit10Visual and
        ''' GallanexToolkit10 are four distinct operations. A serial number sent to the wrong one
        ''' reaches a different service method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RunTimeRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RunTimeRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The literal must be GallanexToolkit10RunTimeRegisterProduct exactly, because Invoke
            ' finds the action URI by this name; copying the block without changing the string
            ' would route a RunTime serial elsewhere.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The first result slot carries the service's string reply for the RunTime edition.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the four-argument RunTime overload with Nothing as state.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RunTimeRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RunTimeRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The RunTime callback field is filled on first use only.
            If (Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RunTimeRegisterProductOperationCompleted
            End If
            ' Background dispatch of the RunTime registration, whose result comes back through
            ' OnGallanexToolkit10RunTimeRegisterProductOperationCompleted.
            Me.InvokeAsync("GallanexToolkit10RunTimeRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RunTimeRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns RunTime completion data into the GallanexToolkit10RunTimeRegisterProductCompleted
        ''' event.
        ''' </summary>
        Private Sub OnGallanexToolkit10RunTimeRegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips all work when the RunTime event has no handlers.
            If (Not (Me.GallanexToolkit10RunTimeRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is handed to the typed event arguments without being read
                ' here.
                RaiseEvent GallanexToolkit10RunTimeRegisterProductCompleted(Me, New GallanexToolkit10RunTimeRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registration call for GallanexToolkit10Lite. Its action URI must stay distinct from those
        ''' of the other GallanexToolkit10 operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10LiteRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10LiteRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Resolves to the Lite attribute by name, so this string and the function name must
            ' stay identical.
            Dim results() As Object = Me.Invoke("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the Lite reply string from slot zero, or Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10LiteRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10LiteRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The Lite callback delegate is created once and then reused.
            If (Me.GallanexToolkit10LiteRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10LiteRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10LiteRegisterProductOperationCompleted
            End If
            ' Starts the Lite registration without blocking the caller.
            Me.InvokeAsync("GallanexToolkit10LiteRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10LiteRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion adapter for the Lite edition.
        ''' </summary>
        Private Sub OnGallanexToolkit10LiteRegisterProductOperationCompleted(ByVal arg As Object)
            ' Only builds event arguments when a Lite listener exists.
            If (Not (Me.GallanexToolkit10LiteRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the Lite outcome and the caller's state to subscribers.
                RaiseEvent GallanexToolkit10LiteRegisterProductCompleted(Me, New GallanexToolkit10LiteRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registration call for GallanexToolkit10Visual, with the same wire contract rules as the
        ''' other operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10VisualRegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10VisualRegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Invoke uses this string to find the Visual action URI and namespaces from the
            ' attribute above.
            Dim results() As Object = Me.Invoke("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' The Visual operation's string result is taken from the first slot.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three-argument form with a Nothing state.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10VisualRegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10VisualRegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazily creates the Visual callback delegate on the first asynchronous call.
            If (Me.GallanexToolkit10VisualRegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10VisualRegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10VisualRegisterProductOperationCompleted
            End If
            ' Dispatches the Visual request in the background.
            Me.InvokeAsync("GallanexToolkit10VisualRegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10VisualRegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns Visual completion data into its typed event.
        ''' </summary>
        Private Sub OnGallanexToolkit10VisualRegisterProductOperationCompleted(ByVal arg As Object)
            ' No subscriber means nothing further happens.
            If (Not (Me.GallanexToolkit10VisualRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the four completion values unchanged into the Visual event arguments.
                RaiseEvent GallanexToolkit10VisualRegisterProductCompleted(Me, New GallanexToolkit10VisualRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registration call for GallanexToolkit10 without an edition suffix, separate from the
        ''' RunTime, Lite and Visual operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GallanexToolkit10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The bare GallanexToolkit10 name selects the operation without an edition suffix.
            Dim results() As Object = Me.Invoke("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the string the unsuffixed operation sends back.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GallanexToolkit10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback for the unsuffixed operation is created once.
            If (Me.GallanexToolkit10RegisterProductOperationCompleted Is Nothing) Then
                Me.GallanexToolkit10RegisterProductOperationCompleted = AddressOf Me.OnGallanexToolkit10RegisterProductOperationCompleted
            End If
            ' Starts the unsuffixed registration asynchronously.
            Me.InvokeAsync("GallanexToolkit10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.GallanexToolkit10RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion adapter for the unsuffixed GallanexToolkit10 operation.
        ''' </summary>
        Private Sub OnGallanexToolkit10RegisterProductOperationCompleted(ByVal arg As Object)
            ' The event's backing field decides whether any work is done.
            If (Not (Me.GallanexToolkit10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event, carrying the caller's state back unchanged.
                RaiseEvent GallanexToolkit10RegisterProductCompleted(Me, New GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TaskListPlus10 uses the same literal, wrapped, three-string request shape as every other
        ''' operation here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TaskListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string must match the function's name for Invoke to use this attribute.
            Dim results() As Object = Me.Invoke("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Slot zero holds the TaskListPlus10 reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Delegates to the four-argument form, passing Nothing as state.
        ''' </summary>
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TaskListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Reuses the cached TaskListPlus10 callback after the first asynchronous call.
            If (Me.TaskListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.TaskListPlus10RegisterProductOperationCompleted = AddressOf Me.OnTaskListPlus10RegisterProductOperationCompleted
            End If
            ' Background request; its outcome arrives in
            ' OnTaskListPlus10RegisterProductOperationCompleted.
            Me.InvokeAsync("TaskListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TaskListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTaskListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Returns early in effect when no TaskListPlus10 handler is attached.
            If (Not (Me.TaskListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Packs the outcome into TaskListPlus10RegisterProductCompletedEventArgs for
                ' subscribers.
                RaiseEvent TaskListPlus10RegisterProductCompleted(Me, New TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CalendarViewPlus10 registration contract; only the action and wrapper name differ from
        ''' the operations around it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalendarViewPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' Blocks until the CalendarViewPlus10 reply or a fault arrives.
            Dim results() As Object = Me.Invoke("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the reply string, or Nothing if the service sends none.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub CalendarViewPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' First-call creation of the CalendarViewPlus10 callback.
            If (Me.CalendarViewPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.CalendarViewPlus10RegisterProductOperationCompleted = AddressOf Me.OnCalendarViewPlus10RegisterProductOperationCompleted
            End If
            ' Starts the CalendarViewPlus10 request without waiting for it.
            Me.InvokeAsync("CalendarViewPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.CalendarViewPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnCalendarViewPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Skips work when nothing listens for CalendarViewPlus10 completion.
            If (Not (Me.CalendarViewPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the CalendarViewPlus10 event with the unchanged completion values.
                RaiseEvent CalendarViewPlus10RegisterProductCompleted(Me, New CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The 10 suffix makes this a separate operation from OpportunityListPlus earlier in the
        ''' class, with its own action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpportunityListPlus10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string must read OpportunityListPlus10RegisterProduct; dropping the 10 would
            ' send the request to the older operation.
            Dim results() As Object = Me.Invoke("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Reply taken from the first result slot.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpportunityListPlus10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback field for OpportunityListPlus10 is filled once.
            If (Me.OpportunityListPlus10RegisterProductOperationCompleted Is Nothing) Then
                Me.OpportunityListPlus10RegisterProductOperationCompleted = AddressOf Me.OnOpportunityListPlus10RegisterProductOperationCompleted
            End If
            ' Background dispatch of the OpportunityListPlus10 registration.
            Me.InvokeAsync("OpportunityListPlus10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.OpportunityListPlus10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpportunityListPlus10RegisterProductOperationCompleted(ByVal arg As Object)
            ' The event's backing field gates the work.
            If (Not (Me.OpportunityListPlus10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the OpportunityListPlus10 outcome to subscribers.
                RaiseEvent OpportunityListPlus10RegisterProductCompleted(Me, New OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registration call for LanraTix10, with the same wire contract rules as the other
        ''' operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LanraTix10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string chooses the LanraTix10 attribute and thus its action URI.
            Dim results() As Object = Me.Invoke("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the LanraTix10 reply string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub LanraTix10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' Lazily creates the LanraTix10 callback.
            If (Me.LanraTix10RegisterProductOperationCompleted Is Nothing) Then
                Me.LanraTix10RegisterProductOperationCompleted = AddressOf Me.OnLanraTix10RegisterProductOperationCompleted
            End If
            ' Starts the LanraTix10 request asynchronously.
            Me.InvokeAsync("LanraTix10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.LanraTix10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnLanraTix10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Avoids building event arguments when nothing subscribes.
            If (Not (Me.LanraTix10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed LanraTix10 completion event.
                RaiseEvent LanraTix10RegisterProductCompleted(Me, New LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TheAssociator10 is a separate operation from TheAssociator, whose completion handler
        ''' opens this part of the class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TheAssociator10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The string must keep the 10 suffix so Invoke uses this operation's action rather
            ' than TheAssociator's.
            Dim results() As Object = Me.Invoke("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the string in slot zero.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            Me.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub TheAssociator10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback for TheAssociator10 is created once and then reused.
            If (Me.TheAssociator10RegisterProductOperationCompleted Is Nothing) Then
                Me.TheAssociator10RegisterProductOperationCompleted = AddressOf Me.OnTheAssociator10RegisterProductOperationCompleted
            End If
            ' Starts TheAssociator10 registration in the background.
            Me.InvokeAsync("TheAssociator10RegisterProduct", New Object() {sContact, semail, SerialNumber}, Me.TheAssociator10RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnTheAssociator10RegisterProductOperationCompleted(ByVal arg As Object)
            ' Does nothing further when the event has no handler.
            If (Not (Me.TheAssociator10RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes TheAssociator10 completion values unchanged to subscribers.
                RaiseEvent TheAssociator10RegisterProductCompleted(Me, New TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ProjectManager10 registration, with the same wire shape as the other operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProjectManager10RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String) As String
            ' The name string must equal the function name so the ProjectManager10 action is sent.
            Dim results() As Object = Me.Invoke("ProjectManager10RegisterProduct", New Object() {sContact, semail, SerialNumber})
            ' Returns the ProjectManager10 reply, or Nothing if the service sends none.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ProjectManager10RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String)
            ' Calls the four-argument ProjectManager10RegisterProductAsync overload with Nothing
            ' as userState.
            Me.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, Nothing)
        End Sub
        
    End Class
    
End Namespace
