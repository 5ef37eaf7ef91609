' WebRegistration is a SOAP client for a registration web service, built on
' SoapHttpClientProtocol. Each remote operation is exposed as a blocking function, a pair of Async
' overloads and a private completion callback. The blocking function packs its arguments into an
' object array for Invoke and casts the first returned value. The Async path keeps one lazily
' created SendOrPostCallback per operation, passes it to InvokeAsync, and the callback wraps the
' base InvokeCompletedEventArgs in a typed args class whose Result property unwraps the value or
' rethrows the call's error.
Namespace WebRegistration
    
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts ImpactV7GetSubscriptionStatus without blocking and returns at once; the outcome
        ''' arrives later through ImpactV7GetSubscriptionStatusCompleted. A non-null userState must
        ''' not match one that is still pending, because the base class keys pending calls by it,
        ''' and the same value is what CancelAsync takes.
        ''' </summary>
        Public Overloads Sub ImpactV7GetSubscriptionStatusAsync(ByVal SerialNumber As String, ByVal userState As Object)
            ' The callback delegate is built on first use and then stored in the field, so later
            ' calls reuse the same delegate instead of allocating a new one each time.
            If (Me.ImpactV7GetSubscriptionStatusOperationCompleted Is Nothing) Then
                Me.ImpactV7GetSubscriptionStatusOperationCompleted = AddressOf Me.OnImpactV7GetSubscriptionStatusOperationCompleted
            End If
            ' The operation name and the argument array tell the base class which SOAP method to
            ' call and in what order its parameters go; the callback runs when the response, a
            ' fault or a cancellation arrives.
            Me.InvokeAsync("ImpactV7GetSubscriptionStatus", New Object() {SerialNumber}, Me.ImpactV7GetSubscriptionStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback passed to InvokeAsync; the base class hands it an
        ''' InvokeCompletedEventArgs boxed as Object.
        ''' </summary>
        Private Sub OnImpactV7GetSubscriptionStatusOperationCompleted(ByVal arg As Object)
            ' The check reads the event's backing field, so when no handler is attached the typed
            ' args object is never built and the result is dropped.
            If (Not (Me.ImpactV7GetSubscriptionStatusCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync always reports completion with
                ' InvokeCompletedEventArgs; Results, Error, Cancelled and UserState all come from
                ' that one object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw result array is passed on unconverted, and the typed args class casts
                ' its first element only when a handler reads Result, after checking for an error
                ' or a cancellation.
                RaiseEvent ImpactV7GetSubscriptionStatusCompleted(Me, New ImpactV7GetSubscriptionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends nine string fields in one wrapped literal request and blocks until the reply
        ''' arrives. A SOAP fault or a transport failure surfaces as an exception from Invoke, not
        ''' as a return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8RegisterProduct", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8RegisterProduct(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String) As String
            ' The array order must match the parameter order of the remote method, because the
            ' values are serialized in sequence into the wrapped request element; swapping two
            ' strings here would still compile but would send each value under the wrong name.
            Dim results() As Object = Me.Invoke("ImpactV8RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense})
            ' Element zero of the result array holds the method's return value; it is cast
            ' straight to String, so a reply with no value yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState; a caller using it cannot single
        ''' out this call for CancelAsync.
        ''' </summary>
        Public Overloads Sub ImpactV8RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String)
            Me.ImpactV8RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate and InvokeAsync pattern as the other Async methods, with the nine
        ''' fields in the same order as the blocking function.
        ''' </summary>
        Public Overloads Sub ImpactV8RegisterProductAsync(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal PluginMode As String, ByVal fingerprint As String, ByVal hostName As String, ByVal hostEntry As String, ByVal hostGuid As String, ByVal MoveLicense As String, ByVal userState As Object)
            If (Me.ImpactV8RegisterProductOperationCompleted Is Nothing) Then
                Me.ImpactV8RegisterProductOperationCompleted = AddressOf Me.OnImpactV8RegisterProductOperationCompleted
            End If
            ' The argument list is built separately from the one in ImpactV8RegisterProduct, so a
            ' change to the parameter order has to be made in both places.
            Me.InvokeAsync("ImpactV8RegisterProduct", New Object() {sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense}, Me.ImpactV8RegisterProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ImpactV8RegisterProductCompleted only when a handler is attached; the handler
        ''' reads the string through the typed args' Result.
        ''' </summary>
        Private Sub OnImpactV8RegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8RegisterProductCompleted(Me, New ImpactV8RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends four string fields and returns the service's string reply; the call blocks until
        ''' the reply or a fault arrives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8RegisterProductWeb", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8RegisterProductWeb(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String) As String
            ' Argument order SerialNumber, webprint, webname, ProductSKU must stay in step with
            ' the async overload below.
            Dim results() As Object = Me.Invoke("ImpactV8RegisterProductWeb", New Object() {SerialNumber, webprint, webname, ProductSKU})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Delegates to the five-argument overload with no userState.
        ''' </summary>
        Public Overloads Sub ImpactV8RegisterProductWebAsync(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String)
            Me.ImpactV8RegisterProductWebAsync(SerialNumber, webprint, webname, ProductSKU, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the web registration call; completion is reported through
        ''' ImpactV8RegisterProductWebCompleted on its own delegate field, separate from the other
        ''' operations.
        ''' </summary>
        Public Overloads Sub ImpactV8RegisterProductWebAsync(ByVal SerialNumber As String, ByVal webprint As String, ByVal webname As String, ByVal ProductSKU As String, ByVal userState As Object)
            If (Me.ImpactV8RegisterProductWebOperationCompleted Is Nothing) Then
                Me.ImpactV8RegisterProductWebOperationCompleted = AddressOf Me.OnImpactV8RegisterProductWebOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8RegisterProductWeb", New Object() {SerialNumber, webprint, webname, ProductSKU}, Me.ImpactV8RegisterProductWebOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base completion data in ImpactV8RegisterProductWebCompletedEventArgs and
        ''' raises the event when someone is listening.
        ''' </summary>
        Private Sub OnImpactV8RegisterProductWebOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8RegisterProductWebCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8RegisterProductWebCompleted(Me, New ImpactV8RegisterProductWebCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends contact, e-mail, serial and SKU strings and returns the service's reply string; an
        ''' empty reply gives Nothing rather than an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProductv8", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProductv8(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String) As String
            ' The four values go out in this exact sequence, matching the wrapped request element.
            Dim results() As Object = Me.Invoke("UnRegisterProductv8", New Object() {sContact, semail, SerialNumber, ProductSKU})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-userState form of UnRegisterProductv8Async.
        ''' </summary>
        Public Overloads Sub UnRegisterProductv8Async(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String)
            Me.UnRegisterProductv8Async(sContact, semail, SerialNumber, ProductSKU, Nothing)
        End Sub
        
        ''' <summary>
        ''' Registers the completion delegate on first use, then queues the call; the method returns
        ''' before any network reply is read.
        ''' </summary>
        Public Overloads Sub UnRegisterProductv8Async(ByVal sContact As String, ByVal semail As String, ByVal SerialNumber As String, ByVal ProductSKU As String, ByVal userState As Object)
            If (Me.UnRegisterProductv8OperationCompleted Is Nothing) Then
                Me.UnRegisterProductv8OperationCompleted = AddressOf Me.OnUnRegisterProductv8OperationCompleted
            End If
            Me.InvokeAsync("UnRegisterProductv8", New Object() {sContact, semail, SerialNumber, ProductSKU}, Me.UnRegisterProductv8OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards results, error, cancellation flag and userState unchanged into the typed args
        ''' for UnRegisterProductv8Completed.
        ''' </summary>
        Private Sub OnUnRegisterProductv8OperationCompleted(ByVal arg As Object)
            If (Not (Me.UnRegisterProductv8CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UnRegisterProductv8Completed(Me, New UnRegisterProductv8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a single serial number and returns the string the service answers with.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetFingerPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8GetFingerPrint(ByVal SerialNumber As String) As String
            ' A one-element argument array, because the remote method takes one parameter.
            Dim results() As Object = Me.Invoke("ImpactV8GetFingerPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState for the fingerprint lookup.
        ''' </summary>
        Public Overloads Sub ImpactV8GetFingerPrintAsync(ByVal SerialNumber As String)
            Me.ImpactV8GetFingerPrintAsync(SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of ImpactV8GetFingerPrint; it has its own callback field and event, so
        ''' handlers on other operations never see this result.
        ''' </summary>
        Public Overloads Sub ImpactV8GetFingerPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV8GetFingerPrintOperationCompleted Is Nothing) Then
                Me.ImpactV8GetFingerPrintOperationCompleted = AddressOf Me.OnImpactV8GetFingerPrintOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8GetFingerPrint", New Object() {SerialNumber}, Me.ImpactV8GetFingerPrintOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ImpactV8GetFingerPrintCompleted with the raw result array; the string cast
        ''' happens later, inside the args' Result property.
        ''' </summary>
        Private Sub OnImpactV8GetFingerPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8GetFingerPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8GetFingerPrintCompleted(Me, New ImpactV8GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ImpactV8GetFingerPrint: serial number in, string out, blocking until the
        ''' reply arrives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetWebPrint", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8GetWebPrint(ByVal SerialNumber As String) As String
            Dim results() As Object = Me.Invoke("ImpactV8GetWebPrint", New Object() {SerialNumber})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState for the web print lookup.
        ''' </summary>
        Public Overloads Sub ImpactV8GetWebPrintAsync(ByVal SerialNumber As String)
            Me.ImpactV8GetWebPrintAsync(SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily wires OnImpactV8GetWebPrintOperationCompleted, then starts the call under the
        ''' name "ImpactV8GetWebPrint".
        ''' </summary>
        Public Overloads Sub ImpactV8GetWebPrintAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV8GetWebPrintOperationCompleted Is Nothing) Then
                Me.ImpactV8GetWebPrintOperationCompleted = AddressOf Me.OnImpactV8GetWebPrintOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8GetWebPrint", New Object() {SerialNumber}, Me.ImpactV8GetWebPrintOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handlers receive ImpactV8GetWebPrintCompletedEventArgs; reading Result there rethrows
        ''' any failure of the call.
        ''' </summary>
        Private Sub OnImpactV8GetWebPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8GetWebPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8GetWebPrintCompleted(Me, New ImpactV8GetWebPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataTable rather than a string; the serializer rebuilds the table from the
        ''' response XML before Invoke returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8GetSubscriptionStatus(ByVal SerialNumber As String) As System.Data.DataTable
            Dim results() As Object = Me.Invoke("ImpactV8GetSubscriptionStatus", New Object() {SerialNumber})
            ' The cast fails with InvalidCastException if element zero is anything other than a
            ' DataTable or Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Overload without userState for the V8 subscription status.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatusAsync(ByVal SerialNumber As String)
            Me.ImpactV8GetSubscriptionStatusAsync(SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own delegate field and event, separate from the V7 status call above, so one
        ''' operation's handlers never see the other's completions.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatusAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV8GetSubscriptionStatusOperationCompleted Is Nothing) Then
                Me.ImpactV8GetSubscriptionStatusOperationCompleted = AddressOf Me.OnImpactV8GetSubscriptionStatusOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8GetSubscriptionStatus", New Object() {SerialNumber}, Me.ImpactV8GetSubscriptionStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ImpactV8GetSubscriptionStatusCompleted; the DataTable stays inside the result
        ''' array until Result is read.
        ''' </summary>
        Private Sub OnImpactV8GetSubscriptionStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8GetSubscriptionStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8GetSubscriptionStatusCompleted(Me, New ImpactV8GetSubscriptionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same single serial-number request as ImpactV8GetSubscriptionStatus, sent under a
        ''' different operation name, also returning a DataTable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus_Tables", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8GetSubscriptionStatus_Tables(ByVal SerialNumber As String) As System.Data.DataTable
            ' The operation name passed to Invoke must match the SOAP method the attribute
            ' describes, or the request is routed to the wrong operation.
            Dim results() As Object = Me.Invoke("ImpactV8GetSubscriptionStatus_Tables", New Object() {SerialNumber})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Overload without userState for the _Tables variant.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatus_TablesAsync(ByVal SerialNumber As String)
            Me.ImpactV8GetSubscriptionStatus_TablesAsync(SerialNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the _Tables call with the lazily created callback stored in its own field.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatus_TablesAsync(ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ImpactV8GetSubscriptionStatus_TablesOperationCompleted Is Nothing) Then
                Me.ImpactV8GetSubscriptionStatus_TablesOperationCompleted = AddressOf Me.OnImpactV8GetSubscriptionStatus_TablesOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8GetSubscriptionStatus_Tables", New Object() {SerialNumber}, Me.ImpactV8GetSubscriptionStatus_TablesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs only when a handler
        ''' exists.
        ''' </summary>
        Private Sub OnImpactV8GetSubscriptionStatus_TablesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8GetSubscriptionStatus_TablesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8GetSubscriptionStatus_TablesCompleted(Me, New ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a plugin mode in addition to the serial number and returns a DataTable; both
        ''' strings are sent as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus_Modules", RequestNamespace:="http://registration.example/webservices/", ResponseNamespace:="http://registration.example/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImpactV8GetSubscriptionStatus_Modules(ByVal SerialNumber As String, ByVal PluginMode As String) As System.Data.DataTable
            ' SerialNumber must come first and PluginMode second in the array, matching the remote
            ' parameter order.
            Dim results() As Object = Me.Invoke("ImpactV8GetSubscriptionStatus_Modules", New Object() {SerialNumber, PluginMode})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it passes both strings through unchanged.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatus_ModulesAsync(ByVal SerialNumber As String, ByVal PluginMode As String)
            Me.ImpactV8GetSubscriptionStatus_ModulesAsync(SerialNumber, PluginMode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the _Modules call; the result comes back through
        ''' ImpactV8GetSubscriptionStatus_ModulesCompleted.
        ''' </summary>
        Public Overloads Sub ImpactV8GetSubscriptionStatus_ModulesAsync(ByVal SerialNumber As String, ByVal PluginMode As String, ByVal userState As Object)
            If (Me.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted Is Nothing) Then
                Me.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted = AddressOf Me.OnImpactV8GetSubscriptionStatus_ModulesOperationCompleted
            End If
            Me.InvokeAsync("ImpactV8GetSubscriptionStatus_Modules", New Object() {SerialNumber, PluginMode}, Me.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same completion pattern: cast to InvokeCompletedEventArgs, wrap, raise.
        ''' </summary>
        Private Sub OnImpactV8GetSubscriptionStatus_ModulesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImpactV8GetSubscriptionStatus_ModulesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImpactV8GetSubscriptionStatus_ModulesCompleted(Me, New ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with the same userState by passing it on to the
        ''' base class; the completed event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Tells whether a URL points at a localhost endpoint on a port of 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and String.Empty return False at once; note that Is compares references, so
            ' only the shared empty-string instance matches the second test.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for text it cannot parse, and that
            ' exception reaches the caller.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion data for LanraTixGetEmailAddress that exposes a String result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LanraTixGetEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the response, stored as received; only element zero is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build one; error, cancellation and
        ''' userState go to the base class, which reports them through its own properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the reply string, but only once the call is known to have succeeded.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when Error is set (wrapping it in a TargetInvocationException) or when
                ' the call was cancelled, so a handler has to check Error or Cancelled first to
                ' avoid an exception here.
                Me.RaiseExceptionIfNecessary
                ' Indexing element zero assumes the results array is present, which holds for a
                ' call that completed without error.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data whose Result is a DataSet for getResellersTop.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResellersTopCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values held unchanged until Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array reference as given; the base class keeps the exception, cancelled flag
        ''' and userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Checks for an error or cancellation, then casts element zero to DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for getResellersTotal, with the same DataSet-returning Result as the class
    ''' above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResellersTotalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Assembly-internal constructor; the array is kept by reference, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on a failed or cancelled call before the DataSet cast is attempted.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for getResellerInvoices; Result yields a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResellerInvoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction as the other args classes: base state first, then the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this after a fault rethrows the wrapped error instead of returning Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for TrialRegistration, exposing the reply as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TrialRegistrationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the raw results for the lazy cast in Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A successful call whose reply carried no value yields Nothing here.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountSendForgottonPassword whose Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountSendForgottonPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Base state is set before the array is stored.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' CType of Nothing to Boolean gives False, so an empty reply cannot be told apart from a
        ''' False reply through this property.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountSubscriptions carrying a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountSubscriptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the response array for Result to read later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Error and cancellation checks come before the DataSet cast.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountSubscriptionsV8; same DataSet shape as AccountSubscriptions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountSubscriptionsV8CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor shared in form with every args class in this namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws for a failed or cancelled call; otherwise returns element zero as a DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountNotForResells with a DataSet result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountNotForResellsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps results by reference for the deferred cast.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result is the point at which a stored error becomes an exception for the
        ''' handler.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountNotForResellsV8, with the same DataSet result as the non-V8
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountNotForResellsV8CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Base state first, then the raw array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same checked cast to DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountExists with a Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply array for the Boolean conversion in Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' An empty element zero converts to False, the same as a False answer from the service.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountType with an Integer result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the raw array until Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' CType of Nothing to Integer gives 0, so a missing value reads as zero; a value of
        ''' another type makes the conversion throw.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for AccountCreate with an Integer result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AccountCreateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same constructor pattern as every args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows any call error before converting element zero; an empty value converts to 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for ActivememoryManagerRegisterProduct carrying a String reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ActivememoryManagerRegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Base state first, then the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws for a failed or cancelled call, otherwise returns element zero as a String.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for NetworkVersionRegisterProduct, exposing the reply as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class NetworkVersionRegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored without copying; changes made through another reference would show
        ''' here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The same checked String cast as the other string-returning args classes.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
