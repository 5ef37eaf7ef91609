' Reads the current contact from the ACT host through reflection, turns its fields into a Constant
' Contact sign-up payload, and posts it to the Constant Contact v3 API. ActContactReader digs
' values out of the host objects and always returns an empty string or Nothing rather than
' throwing. ActToConstantContactMapper uses it to build the payload. ConstantContactApiClient
' sends the payload, first refreshing the OAuth access token when needed and saving it back
' through the settings store. OAuthWaitForm is a small dialog that stops an HttpListener if the
' user cancels or closes it before the OAuth callback completes.
Imports System.Net
Imports System.Text
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Act.UI

''' <summary>
''' Every member reaches host objects only by reflection, so it compiles against no concrete contact
''' type, and any failure turns into an empty result.
''' </summary>
Public NotInheritable Class ActContactReader

    ''' <summary>
    ''' Walks hostApp.ApplicationState.CurrentContact by name and returns Nothing if either property
    ''' is missing, if a value along the way is Nothing, or if any call throws.
    ''' </summary>
    Public Shared Function GetCurrentContact(hostApp As ActApplication) As Object
        Try
            Dim appStateProperty As System.Reflection.PropertyInfo = hostApp.GetType().GetProperty("ApplicationState")

            If appStateProperty Is Nothing Then
                Return Nothing
            End If

            Dim appState As Object = appStateProperty.GetValue(hostApp, Nothing)
            If appState Is Nothing Then
                Return Nothing
            End If

            Dim currentContactProperty As System.Reflection.PropertyInfo = appState.GetType().GetProperty("CurrentContact")

            If currentContactProperty Is Nothing Then
                Return Nothing
            End If

            Return currentContactProperty.GetValue(appState, Nothing)

        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads a plain public property by name and formats it with Convert.ToString; a null object, a
    ''' blank name, a missing property, a null value or an exception all give String.Empty.
    ''' </summary>
    Public Shared Function GetPropertyValue(obj As Object, propertyName As String) As String
        If obj Is Nothing OrElse String.IsNullOrWhiteSpace(propertyName) Then
            Return String.Empty
        End If

        Try
            Dim p As System.Reflection.PropertyInfo = obj.GetType().GetProperty(propertyName)

            If p Is Nothing Then
                Return String.Empty
            End If

            Dim value As Object = p.GetValue(obj, Nothing)

            If value Is Nothing Then
                Return String.Empty
            End If

            Return Convert.ToString(value)

        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Looks up a named field through the contact's Fields collection and returns String.Empty when
    ''' anything along the way is missing or throws, so callers can chain it into FirstNonEmpty.
    ''' </summary>
    Public Shared Function GetField(actContact As Object, fieldName As String) As String
        If actContact Is Nothing OrElse String.IsNullOrWhiteSpace(fieldName) Then
            Return String.Empty
        End If

        Try
            Dim actFields As System.Reflection.PropertyInfo = actContact.GetType().GetProperty("Fields")

            If actFields Is Nothing Then
                Return String.Empty
            End If

            Dim fields As Object = actFields.GetValue(actContact, Nothing)

            If fields Is Nothing Then
                Return String.Empty
            End If

            ' The two-argument indexer Item(String, Boolean) is tried first and called with True;
            ' only if that overload does not exist does the one-argument Item(String) below get
            ' used.
            Dim itemProperty As System.Reflection.PropertyInfo = fields.GetType().GetProperty(
                "Item",
                New Type() {GetType(String), GetType(Boolean)}
            )

            If itemProperty IsNot Nothing Then
                Dim value As Object = itemProperty.GetValue(
                    fields,
                    New Object() {fieldName, True}
                )

                If value Is Nothing Then
                    Return String.Empty
                End If

                Return Convert.ToString(value)
            End If

            Dim oldItemProperty As System.Reflection.PropertyInfo = fields.GetType().GetProperty(
                "Item",
                New Type() {GetType(String)}
            )

            If oldItemProperty IsNot Nothing Then
                Dim value As Object = oldItemProperty.GetValue(
                    fields,
                    New Object() {fieldName}
                )

                If value Is Nothing Then
                    Return String.Empty
                End If

                Return Convert.ToString(value)
            End If

            Return String.Empty

        Catch
            Return String.Empty
        End Try
    End Function

End Class

''' <summary>
''' Converts a host contact into a sign-up payload; it needs no state, so one instance can map any
''' number of contacts.
''' </summary>
Public NotInheritable Class ActToConstantContactMapper

    ''' <summary>
    ''' Returns Nothing (not an exception) when consent is required but not given, and throws
    ''' InvalidOperationException when no email is found; callers must handle both outcomes
    ''' differently.
    ''' </summary>
    Public Function MapCurrentContact(
        actContact As Object,
        listId As String,
        settings As ConstantContactSettings) As ConstantContactSignupPayload

        ' The consent check runs before any other field is read, so a contact without consent is
        ' skipped even if it has no email.
        If settings.RequireConsentField Then
            Dim consentValue As String = ActContactReader.GetField(actContact, settings.ConsentFieldName)
            If Not LooksLikeYes(consentValue) Then
                Return Nothing
            End If
        End If

        ' Each candidate name is tried in order, table-qualified first and then bare, and the
        ' first non-blank value wins; the result is not trimmed until it is stored.
        Dim email As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.BUSINESS_EMAIL"),
            ActContactReader.GetField(actContact, "BUSINESS_EMAIL"),
            ActContactReader.GetField(actContact, "E-MAIL"),
            ActContactReader.GetField(actContact, "EMAIL")
        )

        If String.IsNullOrWhiteSpace(email) Then
            Throw New InvalidOperationException(
                "Current ACT contact has no business email address."
            )
        End If

        Dim firstName As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.FIRSTNAME"),
            ActContactReader.GetField(actContact, "FIRSTNAME")
        )

        Dim lastName As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.LASTNAME"),
            ActContactReader.GetField(actContact, "LASTNAME")
        )

        ' FullName is read as a plain property first, and only if that is blank is the CONTACT
        ' field tried.
        Dim fullName As String = FirstNonEmpty(
            ActContactReader.GetPropertyValue(actContact, "FullName"),
            ActContactReader.GetField(actContact, "TBL_CONTACT.CONTACT"),
            ActContactReader.GetField(actContact, "CONTACT")
        )

        ' The full name is split only when both name parts are blank; if just one of them is
        ' present, both are kept as they are and the full name is ignored.
        If String.IsNullOrWhiteSpace(firstName) AndAlso
           String.IsNullOrWhiteSpace(lastName) Then
            SplitName(fullName, firstName, lastName)
        End If

        Dim result As New ConstantContactSignupPayload()

        result.EmailAddress = email.Trim()
        ' TrimTo turns blank values into Nothing, and the serializer in CreateOrUpdateContact
        ' ignores nulls, so empty name, company, title and phone fields are left out of the
        ' request body rather than sent as empty strings.
        result.FirstName = TrimTo(firstName, 50)
        result.LastName = TrimTo(lastName, 50)
        result.CompanyName = TrimTo(
            FirstNonEmpty(
                ActContactReader.GetField(actContact, "TBL_CONTACT.COMPANYNAME"),
                ActContactReader.GetField(actContact, "COMPANYNAME"),
                ActContactReader.GetField(actContact, "COMPANY")
            ),
            50
        )

        result.JobTitle = TrimTo(
            FirstNonEmpty(
                ActContactReader.GetField(actContact, "TBL_CONTACT.TITLE"),
                ActContactReader.GetField(actContact, "TITLE")
            ),
            50
        )

        result.PhoneNumber = TrimTo(
            FirstNonEmpty(
                ActContactReader.GetField(actContact, "TBL_CONTACT.BUSINESS_PHONE"),
                ActContactReader.GetField(actContact, "BUSINESS_PHONE"),
                ActContactReader.GetField(actContact, "PHONE")
            ),
            50
        )

        ' Exactly one list is attached here, which satisfies the at-least-one-list check in
        ' CreateOrUpdateContact as long as listId is not Nothing.
        result.ListMemberships = New List(Of String) From {
            listId
        }

        Dim street1 As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.ADDRESS_1"),
            ActContactReader.GetField(actContact, "ADDRESS_1")
        )

        Dim city As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.CITY"),
            ActContactReader.GetField(actContact, "CITY")
        )

        Dim state As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.STATE"),
            ActContactReader.GetField(actContact, "STATE")
        )

        Dim zip As String = FirstNonEmpty(
            ActContactReader.GetField(actContact, "TBL_CONTACT.ZIP_CODE"),
            ActContactReader.GetField(actContact, "ZIP_CODE"),
            ActContactReader.GetField(actContact, "ZIP")
        )

        ' An address object is added if any one of the four parts is present; parts that are
        ' missing stay as empty strings, and the country is always fixed to United States.
        If Not String.IsNullOrWhiteSpace(street1) OrElse
           Not String.IsNullOrWhiteSpace(city) OrElse
           Not String.IsNullOrWhiteSpace(state) OrElse
           Not String.IsNullOrWhiteSpace(zip) Then

            result.StreetAddress = New ConstantContactStreetAddress() With {
                .Kind = "work",
                .Street = street1,
                .City = city,
                .State = state,
                .PostalCode = zip,
                .Country = "United States"
            }

        End If

        Return result

    End Function

    ''' <summary>
    ''' Matching is case-insensitive after trimming, so " Yes " and "TRUE" pass while "no", "0" and
    ''' blank fail.
    ''' </summary>
    Private Shared Function LooksLikeYes(value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then
            Return False
        End If

        value = value.Trim().ToLowerInvariant()

        Return value = "yes" OrElse
               value = "y" OrElse
               value = "true" OrElse
               value = "1" OrElse
               value = "checked"
    End Function

    ''' <summary>
    ''' Returns the first argument that is not null or whitespace, unchanged and untrimmed, or
    ''' String.Empty if there is none.
    ''' </summary>
    Private Shared Function FirstNonEmpty(ParamArray values() As String) As String
        If values Is Nothing Then
            Return String.Empty
        End If

        For Each value As String In values
            If Not String.IsNullOrWhiteSpace(value) Then
                Return value
            End If
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Trims the value and then cuts it to max characters; with max 50, a 60-character company name
    ''' keeps its first 50 characters, and a blank value becomes Nothing.
    ''' </summary>
    Private Shared Function TrimTo(value As String, max As Integer) As String
        If String.IsNullOrWhiteSpace(value) Then
            Return Nothing
        End If

        value = value.Trim()

        If value.Length <= max Then
            Return value
        End If

        Return value.Substring(0, max)
    End Function

    ''' <summary>
    ''' Both outputs are reset first, so a blank full name leaves the first and last name empty even
    ''' if the caller passed values in.
    ''' </summary>
    Private Shared Sub SplitName(
        fullName As String,
        ByRef first As String,
        ByRef last As String)

        first = String.Empty
        last = String.Empty

        If String.IsNullOrWhiteSpace(fullName) Then
            Return
        End If

        ' Splitting on spaces with RemoveEmptyEntries collapses repeated spaces; for "A  B C" the
        ' parts are A, B and C.
        Dim parts = fullName.Trim().Split(
            New Char() {" "c},
            StringSplitOptions.RemoveEmptyEntries
        )

        If parts.Length = 1 Then
            first = parts(0)
            Return
        End If

        first = parts(0)
        ' The first word becomes the first name and everything after it, rejoined with single
        ' spaces, becomes the last name, so "A B C" gives first "A" and last "B C".
        last = String.Join(" ", parts.Skip(1).ToArray())

    End Sub

End Class

''' <summary>
''' Wraps the REST calls; every public call gets an access token first, so any call may refresh the
''' token and persist the settings as a side effect.
''' </summary>
Public NotInheritable Class ConstantContactApiClient

    Private ReadOnly _settings As ConstantContactSettings
    Private ReadOnly _settingsStore As ConstantContactSettingsStore

    Public Sub New(
        settings As ConstantContactSettings,
        settingsStore As ConstantContactSettingsStore)

        If settings Is Nothing Then
            Throw New ArgumentNullException(NameOf(settings))
        End If

        If settingsStore Is Nothing Then
            Throw New ArgumentNullException(NameOf(settingsStore))
        End If

        _settings = settings
        _settingsStore = settingsStore

        ' Adds TLS 1.2 to the process-wide protocol flags with a bitwise Or, keeping any protocols
        ' already enabled; this affects every HttpWebRequest in the process, not just this client.
        ServicePointManager.SecurityProtocol =
            ServicePointManager.SecurityProtocol Or
            SecurityProtocolType.Tls12

    End Sub

    ''' <summary>
    ''' Each call does a live GET and maps each entry in the "lists" array; a missing array gives an
    ''' empty list, not an error.
    ''' </summary>
    Public Function GetContactLists() As List(Of ContactListItem)
        Dim accessToken As String =
            GetAccessToken()

        Dim url As String =
            _settings.ApiBase & "/contact_lists?include_count=true&status=active&include_membership_count=all"

        Dim responseJson As String =
            SendJsonRequest(
                "GET",
                url,
                Nothing,
                accessToken
            )

        Dim obj As JObject =
            JObject.Parse(responseJson)

        Dim result As New List(Of ContactListItem)()

        Dim lists As JToken = obj("lists")

        If lists IsNot Nothing Then
            For Each item As JToken In lists
                Dim count As Integer = 0

                If item("membership_count") IsNot Nothing Then
                    ' TryParse failure leaves count at 0, so a missing or non-numeric
                    ' membership_count shows as zero members.
                    Integer.TryParse(item("membership_count").ToString(), count)
                End If

                result.Add(New ContactListItem() With {
                    .ListId = Convert.ToString(item("list_id")),
                    .Name = Convert.ToString(item("name")),
                    .MembershipCount = count
                })
            Next
        End If

        Return result

    End Function

    ''' <summary>
    ''' Fetches all lists again on every call and returns the ListId of the first name that matches
    ''' without regard to case, or String.Empty if the name is blank or not found.
    ''' </summary>
    Public Function GetContactListIdByName(listName As String) As String
        If String.IsNullOrWhiteSpace(listName) Then
            Return String.Empty
        End If

        Dim lists As List(Of ContactListItem) =
            GetContactLists()

        For Each item In lists
            If item Is Nothing Then
                Continue For
            End If

            If String.Equals(
                item.Name,
                listName,
                StringComparison.OrdinalIgnoreCase
            ) Then
                Return item.ListId
            End If
        Next

        Return String.Empty

    End Function

    ''' <summary>
    ''' Posts to the sign_up_form endpoint, which creates the contact or updates it if it already
    ''' exists; the result carries the contact_id and action values from the response.
    ''' </summary>
    Public Function CreateOrUpdateContact(
        payload As ConstantContactSignupPayload) As ConstantContactPushResult

        ' The payload is validated before any token work, so bad input never triggers a token
        ' refresh or a settings save.
        If payload Is Nothing Then
            Throw New ArgumentNullException(NameOf(payload))
        End If

        If String.IsNullOrWhiteSpace(payload.EmailAddress) Then
            Throw New InvalidOperationException(
                "Email address is required."
            )
        End If

        If payload.ListMemberships Is Nothing OrElse
           payload.ListMemberships.Count = 0 Then
            Throw New InvalidOperationException(
                "At least one Constant Contact list ID is required."
            )
        End If

        Dim accessToken As String =
            GetAccessToken()

        ' NullValueHandling.Ignore drops every property left as Nothing, for example a missing
        ' StreetAddress or a blank job title.
        Dim jsonBody As String =
            JsonConvert.SerializeObject(
                payload,
                Formatting.None,
                New JsonSerializerSettings() With {
                    .NullValueHandling = NullValueHandling.Ignore
                }
            )

        Dim responseJson As String =
            SendJsonRequest(
                "POST",
                _settings.ApiBase & "/contacts/sign_up_form",
                jsonBody,
                accessToken
            )

        Dim response As JObject =
            JObject.Parse(responseJson)

        Return New ConstantContactPushResult() With {
            .ContactId = Convert.ToString(response("contact_id")),
            .Action = Convert.ToString(response("action"))
        }

    End Function

    ''' <summary>
    ''' Reuses the cached token while it is non-blank and not yet expired; otherwise it uses the
    ''' refresh token, updates the settings and saves them through the store before returning the
    ''' new token.
    ''' </summary>
    Private Function GetAccessToken() As String
        If Not String.IsNullOrWhiteSpace(_settings.AccessToken) AndAlso
           DateTime.UtcNow < _settings.AccessTokenExpiresUtc Then
            Return _settings.AccessToken
        End If

        If String.IsNullOrWhiteSpace(_settings.RefreshToken) Then
            Throw New InvalidOperationException(
                "Constant Contact is not connected. Click Connect OAuth first."
            )
        End If

        ' The OAuth client receives the same settings instance, so it reads the refresh token that
        ' was just checked.
        Dim oauthClient As New ConstantContactOAuthClient(_settings)

        Dim tokenResponse As OAuthTokenResponse =
            oauthClient.RefreshPkceToken()

        _settings.AccessToken =
            tokenResponse.AccessToken

        ' The stored refresh token is replaced only when the server returns a new one; otherwise
        ' the old one is kept for the next refresh.
        If Not String.IsNullOrWhiteSpace(tokenResponse.RefreshToken) Then
            _settings.RefreshToken =
                tokenResponse.RefreshToken
        End If

        ' Expiry is set 300 seconds early with a floor of 60 seconds: a lifetime of 3600 gives
        ' 3300 seconds, while a lifetime of 200 gives Max(60, -100) = 60.
        _settings.AccessTokenExpiresUtc =
            DateTime.UtcNow.AddSeconds(
                Math.Max(60, tokenResponse.ExpiresInSeconds - 300)
            )

        ' Saving right away lets later client instances reuse the new token and any rotated
        ' refresh token instead of refreshing again.
        _settingsStore.Save(_settings)

        Return _settings.AccessToken

    End Function

    ''' <summary>
    ''' Sends one synchronous request and returns the response body as text; every WebException is
    ''' rethrown as InvalidOperationException, with the server's response body in the message.
    ''' </summary>
    Private Shared Function SendJsonRequest(
        method As String,
        url As String,
        jsonBody As String,
        bearerToken As String) As String

        Dim req As HttpWebRequest =
            CType(WebRequest.Create(url), HttpWebRequest)

        req.Method =
            method

        req.Accept =
            "application/json"

        ' Both the connect and the read/write timeouts are 60000 milliseconds, which is 60
        ' seconds.
        req.Timeout =
            60000

        req.ReadWriteTimeout =
            60000

        If Not String.IsNullOrWhiteSpace(bearerToken) Then
            req.Headers.Add(
                "Authorization",
                "Bearer " & bearerToken
            )
        End If

        If String.Equals(
            method,
            "POST",
            StringComparison.OrdinalIgnoreCase
        ) OrElse
           String.Equals(
            method,
            "PUT",
            StringComparison.OrdinalIgnoreCase
        ) OrElse
           String.Equals(
            method,
            "PATCH",
            StringComparison.OrdinalIgnoreCase
        ) Then

            ' Only POST, PUT and PATCH write a body; a Nothing body is sent as zero bytes with a
            ' JSON content type.
            If jsonBody Is Nothing Then
                jsonBody = String.Empty
            End If

            Dim requestBytes As Byte() =
                Encoding.UTF8.GetBytes(jsonBody)

            req.ContentType =
                "application/json"

            ' ContentLength has to be set before GetRequestStream is called, and it counts the
            ' UTF-8 bytes, not the characters.
            req.ContentLength =
                requestBytes.Length

            Using requestStream As Stream =
                req.GetRequestStream()

                requestStream.Write(
                    requestBytes,
                    0,
                    requestBytes.Length
                )
            End Using

        End If

        Try
            Using resp As HttpWebResponse =
                CType(req.GetResponse(), HttpWebResponse)

                Using respStream As Stream =
                    resp.GetResponseStream()

                    Using reader As New StreamReader(respStream)
                        Return reader.ReadToEnd()
                    End Using

                End Using

            End Using

        Catch ex As WebException
            ' The error body is read once, up front, because the response stream can be consumed
            ' only once; all three messages below reuse it.
            Dim body As String =
                ReadWebExceptionResponse(ex)

            If ex.Response IsNot Nothing Then
                Dim httpResponse As HttpWebResponse =
                    TryCast(ex.Response, HttpWebResponse)

                If httpResponse IsNot Nothing Then

                    ' HTTP 429 gets its own rate-limit message; every other HTTP status falls
                    ' through to the generic message that includes the code and description.
                    If httpResponse.StatusCode =
                       CType(429, HttpStatusCode) Then
                        Throw New InvalidOperationException(
                            "Constant Contact rate limit hit. Wait and try again. Response: " &
                            body,
                            ex
                        )
                    End If

                    Throw New InvalidOperationException(
                        "Constant Contact API error " &
                        CInt(httpResponse.StatusCode).ToString() &
                        " " &
                        httpResponse.StatusDescription &
                        ": " &
                        body,
                        ex
                    )
                End If

            End If

            ' This is reached when no response came back at all, such as a DNS or timeout failure,
            ' and then the body text is the exception message.
            Throw New InvalidOperationException(
                "Constant Contact API request failed. " & body,
                ex
            )
        End Try

    End Function

    ''' <summary>
    ''' Returns the error response body, or the exception message when there is no response or
    ''' stream, or when reading it fails; it returns an empty string only for a null exception.
    ''' </summary>
    Private Shared Function ReadWebExceptionResponse(
        webEx As WebException) As String

        If webEx Is Nothing Then
            Return String.Empty
        End If

        If webEx.Response Is Nothing Then
            Return webEx.Message
        End If

        Try
            Using stream As Stream =
                webEx.Response.GetResponseStream()

                If stream Is Nothing Then
                    Return webEx.Message
                End If

                Using reader As New StreamReader(stream)
                    Return reader.ReadToEnd()
                End Using

            End Using

        Catch
            Return webEx.Message
        End Try

    End Function

End Class

''' <summary>
''' Modal wait dialog for the OAuth redirect; cancelling or closing it stops the listener it was
''' given, and the flow that owns the listener calls CloseCompleted when the callback succeeds.
''' </summary>
Friend NotInheritable Class OAuthWaitForm
    Inherits Form

    Private ReadOnly _listener As HttpListener
    ''' <summary>
    ''' Set only by CloseCompleted, so OnFormClosing can tell a successful finish apart from the
    ''' user closing the window.
    ''' </summary>
    Private _completed As Boolean = False

    ''' <summary>
    ''' Becomes True once cancellation has run, and is never reset.
    ''' </summary>
    Public Property IsCancelled As Boolean = False

    Public Sub New(listener As HttpListener)
        _listener = listener

        Text = "Impact AI Studio"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Width = 460
        Height = 170
        Font = New Drawing.Font("Segoe UI", 9.75!)
        TopMost = True

        Dim lbl As New Label()
        lbl.Left = 18
        lbl.Top = 18
        lbl.Width = 405
        lbl.Height = 55
        lbl.Text =
            "Waiting for Constant Contact authorization..." & Environment.NewLine &
            "Complete the login in your browser, or click Cancel."

        Dim btn As New Button()
        btn.Text = "Cancel"
        btn.Width = 90
        btn.Height = 30
        ' Position is computed from the client size at construction time, and the bottom-right
        ' anchor keeps the button in that corner if the form is resized.
        btn.Left = ClientSize.Width - btn.Width - 18
        btn.Top = 85
        btn.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

        AddHandler btn.Click, AddressOf btnCancel_Click

        Controls.Add(lbl)
        Controls.Add(btn)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        CancelAuthorization()
    End Sub

    ''' <summary>
    ''' Any close that does not come through CloseCompleted, including the title-bar X, counts as a
    ''' cancel and stops the listener.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If Not _completed Then
            CancelAuthorization()
        End If

        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' _completed must be set before Close so that OnFormClosing skips cancellation and leaves the
    ''' listener running for its owner.
    ''' </summary>
    Public Sub CloseCompleted()
        _completed = True

        If Not IsDisposed Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Close below raises OnFormClosing, which calls this method again; the IsCancelled guard makes
    ''' that second call return at once.
    ''' </summary>
    Private Sub CancelAuthorization()
        If IsCancelled Then
            Return
        End If

        IsCancelled = True

        Try
            ' Errors from stopping the listener or closing the form are swallowed, so cancelling
            ' never throws back into the event handler.
            If _listener IsNot Nothing AndAlso _listener.IsListening Then
                _listener.Stop()
            End If
        Catch
        End Try

        Try
            If Not IsDisposed Then
                Close()
            End If
        Catch
        End Try
    End Sub

End Class
