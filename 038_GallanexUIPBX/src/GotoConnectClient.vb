' Wraps an OAuth 2.0 protected JSON REST API in typed async calls. A caller first gets a token,
' either by loading one with SetKnownTokens or through one of the Authenticate methods. All of
' these store the access token, refresh token and expiry in shared fields. Every endpoint call
' then goes through SendJsonAsync, which checks that token, builds the URL, attaches a Bearer
' header and serializes the body with Newtonsoft.Json. Failed calls are retried for a 401 on the
' first attempt and for 429 and 5xx responses, waiting for the time in Retry-After or for an
' exponential backoff.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

Public Class GotoConnectClient
    Implements IDisposable

    ''' <summary>
    ''' The names match the snake_case fields of a standard OAuth token response, so Newtonsoft maps
    ''' them without attributes. A missing expires_in deserializes as 0, which AcquireTokenAsync
    ''' replaces with 3600.
    ''' </summary>
    Private Class OAuthTokenResponse
        Public Property access_token As String
        Public Property token_type As String
        Public Property expires_in As Integer
        Public Property refresh_token As String
        Public Property scope As String
    End Class

#Region " Public DTOs (light readers) "

    ''' <summary>
    ''' Maps the camelCase JSON fields to PascalCase properties. GetUsersAsync sends a pageToken
    ''' query value, which a caller can take from the NextPageToken of the previous page.
    ''' </summary>
    Public Class PagedResponse(Of T)
        <JsonProperty("items")> Public Property Items As List(Of T)
        <JsonProperty("pageSize")> Public Property PageSize As Integer
        <JsonProperty("nextPageToken")> Public Property NextPageToken As String
        <JsonProperty("total")> Public Property Total As Integer
    End Class

    ''' <summary>
    ''' The property names are lower camel case so they match the JSON field names directly. The
    ''' nullable Boolean and DateTime properties stay Nothing when the field is absent.
    ''' </summary>
    Public Class GtcUser
        Public Property id As String
        Public Property email As String
        Public Property firstName As String
        Public Property lastName As String
        Public Property extension As String
        Public Property active As Boolean?
    End Class

    Public Class GtcCall
        Public Property id As String
        Public Property state As String
        Public Property direction As String
        Public Property fromNumber As String
        Public Property toNumber As String
        Public Property startedAt As DateTime?
    End Class

    Public Class GtcWebhookSubscription
        Public Property id As String
        Public Property targetUrl As String
        Public Property topics As List(Of String)
        Public Property secret As String
        Public Property createdAt As DateTime?
    End Class

    Public Class GtcDevice
        Public Property id As String
        Public Property name As String
        Public Property model As String
        Public Property macAddress As String
        Public Property [extension] As String
        Public Property userId As String
        Public Property status As String
        Public Property lastSeenAt As DateTime?
    End Class

#End Region

#Region " Construction and Disposal "

    ''' <summary>
    ''' These five fields are fixed at construction. The token fields below change on each
    ''' acquisition or refresh and are read by EnsureAccessTokenAsync and ApplyAuthHeader.
    ''' </summary>
    Private ReadOnly _http As HttpClient
    Private ReadOnly _clientId As String
    Private ReadOnly _clientSecret As String
    Private ReadOnly _tokenUrl As String
    Private ReadOnly _scopes As String

    Private _accessToken As String
    Private _refreshToken As String
    ''' <summary>
    ''' Defaults to DateTime.MinValue, so until a token is set or acquired the expiry check treats
    ''' the token as expired.
    ''' </summary>
    Private _tokenExpiryUtc As DateTime
    Private _disposed As Boolean
    ''' <summary>
    ''' True only when the constructor created the HttpClient. Dispose uses it so that a client
    ''' supplied by the caller is not disposed here.
    ''' </summary>
    Private ReadOnly _ownsHttp As Boolean

    Public ReadOnly Property BaseUrl As String

    ''' <summary>
    ''' Off by default, so without a refresh token EnsureAccessTokenAsync throws instead of
    ''' switching to the client-credentials grant.
    ''' </summary>
    Private _allowClientCredentialsFallback As Boolean = False

    Public Property AllowClientCredentialsFallback As Boolean
        Get
            Return _allowClientCredentialsFallback
        End Get
        Set(value As Boolean)
            _allowClientCredentialsFallback = value
        End Set
    End Property

    ''' <summary>
    ''' Both URLs must be non-blank, and a whitespace-only value also throws ArgumentNullException.
    ''' The client id and secret must be non-blank after trimming. Scopes are joined with single
    ''' spaces, so {"a","b"} becomes "a b". Nothing gives an empty string, which means no scope
    ''' field is sent.
    ''' </summary>
    Public Sub New(baseApiUrl As String,
                   tokenUrl As String,
                   clientId As String,
                   clientSecret As String,
                   Optional scopes As IEnumerable(Of String) = Nothing,
                   Optional sharedHttpClient As HttpClient = Nothing)

        If String.IsNullOrWhiteSpace(baseApiUrl) Then Throw New ArgumentNullException(NameOf(baseApiUrl))
        If String.IsNullOrWhiteSpace(tokenUrl) Then Throw New ArgumentNullException(NameOf(tokenUrl))

        _clientId = If(clientId, String.Empty).Trim()
        _clientSecret = If(clientSecret, String.Empty).Trim()

        If String.IsNullOrWhiteSpace(_clientId) OrElse String.IsNullOrWhiteSpace(_clientSecret) Then
            Throw New InvalidOperationException("GotoConnectClient: clientId/clientSecret are required and cannot be empty.")
        End If

        ' Trailing slashes are removed so that BuildUrl can always insert exactly one separator.
        BaseUrl = baseApiUrl.TrimEnd("/"c)
        _tokenUrl = tokenUrl.Trim
        _scopes = If(scopes Is Nothing, "", String.Join(" ", scopes))

        ' A shared client keeps its own timeout and settings. Only a client created here gets the
        ' 100-second timeout.
        _http = If(sharedHttpClient, New HttpClient())
        _ownsHttp = sharedHttpClient Is Nothing
        If _ownsHttp Then _http.Timeout = TimeSpan.FromSeconds(100)
    End Sub

    ''' <summary>
    ''' Loads a token obtained elsewhere. A blank refreshToken leaves any stored refresh token in
    ''' place rather than clearing it. A missing or already past expiry is replaced by now plus 30
    ''' minutes, so a token loaded at 10:00 without an expiry is used until 10:30, when
    ''' EnsureAccessTokenAsync renews it.
    ''' </summary>
    Public Sub SetKnownTokens(accessToken As String, Optional refreshToken As String = Nothing, Optional expiresAtUtc As DateTime? = Nothing)
        _accessToken = accessToken
        If Not String.IsNullOrWhiteSpace(refreshToken) Then _refreshToken = refreshToken
        _tokenExpiryUtc = If(expiresAtUtc.HasValue AndAlso expiresAtUtc.Value > DateTime.UtcNow, expiresAtUtc.Value, DateTime.UtcNow.AddMinutes(30))
    End Sub

    ''' <summary>
    ''' Returns the token as last set or acquired, even when it is past _tokenExpiryUtc.
    ''' </summary>
    Public ReadOnly Property CurrentAccessToken As String
        Get
            Return _accessToken
        End Get
    End Property

#End Region

#Region " Core request surface (internal) "

    ''' <summary>
    ''' Joins the base and the path with exactly one slash and appends the query pairs with both key
    ''' and value percent-escaped. For example, base "api/" with path "/users" and query
    ''' {accountKey:"a b"} gives "api/users?accountKey=a%20b". An empty or Nothing query adds no
    ''' "?", and a Nothing value becomes an empty value.
    ''' </summary>
    Private Shared Function BuildUrl(baseUrl As String, path As String, Optional query As IDictionary(Of String, String) = Nothing) As String
        Dim p = If(String.IsNullOrWhiteSpace(path), "", path)
        If p.StartsWith("/") Then p = p.Substring(1)
        Dim sb As New StringBuilder()
        sb.Append(baseUrl.TrimEnd("/"c)).Append("/").Append(p)
        If query IsNot Nothing AndAlso query.Count > 0 Then
            Dim first = True
            For Each kvp In query
                sb.Append(If(first, "?", "&"))
                sb.Append(Uri.EscapeDataString(kvp.Key))
                sb.Append("="c)
                sb.Append(Uri.EscapeDataString(If(kvp.Value, "")))
                first = False
            Next
        End If
        Return sb.ToString()
    End Function

    Private Function CreateJsonContent(Of T)(payload As T) As HttpContent
        Dim json = JsonConvert.SerializeObject(payload)
        Return New StringContent(json, Encoding.UTF8, "application/json")
    End Function

    Private Sub ApplyAuthHeader(req As HttpRequestMessage)
        If Not String.IsNullOrWhiteSpace(_accessToken) Then
            req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", _accessToken)
        End If
    End Sub

    ''' <summary>
    ''' Prefers a delta Retry-After. A date value is turned into a wait measured from now, and a
    ''' date already in the past yields Nothing, so the caller falls back to ComputeBackoff.
    ''' </summary>
    Private Shared Function GetRetryAfter(resp As HttpResponseMessage) As TimeSpan?
        If resp Is Nothing Then Return Nothing
        If resp.Headers IsNot Nothing AndAlso resp.Headers.RetryAfter IsNot Nothing Then
            Dim ra = resp.Headers.RetryAfter
            If ra.Delta.HasValue Then Return ra.Delta.Value
            If ra.Date.HasValue Then
                Dim span = ra.Date.Value.UtcDateTime - DateTime.UtcNow
                If span.TotalMilliseconds > 0 Then Return span
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Doubles from 500 ms with each attempt and caps at 10 seconds, so attempts 1 to 5 give 500,
    ''' 1000, 2000, 4000 and 8000 ms. SendJsonAsync retries only while the attempt is below 5, so
    ''' the waits it actually uses run from 500 to 4000 ms.
    ''' </summary>
    Private Shared Function ComputeBackoff(attempt As Integer) As TimeSpan
        Dim baseMs = 500 * CInt(Math.Pow(2, Math.Max(0, attempt - 1)))
        Dim maxMs = 10000
        Dim ms = Math.Min(maxMs, baseMs)
        Return TimeSpan.FromMilliseconds(ms)
    End Function

#End Region

#Region " OAuth 2.0 acquisition and refresh "

    ''' <summary>
    ''' Runs the client-credentials grant, sending the configured scopes if there are any, and
    ''' stores the resulting token through AcquireTokenAsync.
    ''' </summary>
    Public Async Function AuthenticateClientCredentialsAsync(Optional cancel As CancellationToken = Nothing) As Task
        Dim form As New Dictionary(Of String, String) From {
            {"grant_type", "client_credentials"}
        }
        If Not String.IsNullOrWhiteSpace(_scopes) Then form("scope") = _scopes
        Await AcquireTokenAsync(form, cancel).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Exchanges an authorization code for a token. Under the OAuth standard, redirectUri must be
    ''' the same value that was used when the code was issued.
    ''' </summary>
    Public Async Function AuthenticateAuthorizationCodeAsync(code As String, redirectUri As String, Optional cancel As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(code) Then Throw New ArgumentNullException(NameOf(code))
        If String.IsNullOrWhiteSpace(redirectUri) Then Throw New ArgumentNullException(NameOf(redirectUri))

        Dim form As New Dictionary(Of String, String) From {
            {"grant_type", "authorization_code"},
            {"code", code},
            {"redirect_uri", redirectUri}
        }
        If Not String.IsNullOrWhiteSpace(_scopes) Then form("scope") = _scopes
        Await AcquireTokenAsync(form, cancel).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Needs a stored refresh token. EnsureAccessTokenAsync calls this whenever a refresh token is
    ''' present and the access token is missing or expired.
    ''' </summary>
    Public Async Function RefreshAccessTokenAsync(Optional cancel As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(_refreshToken) Then
            Throw New InvalidOperationException("No refresh_token is available. Call SetKnownTokens or complete auth-code flow first.")
        End If

        Dim form As New Dictionary(Of String, String) From {
            {"grant_type", "refresh_token"},
            {"refresh_token", _refreshToken}
        }
        Await AcquireTokenAsync(form, cancel).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Used by all three grants. The client id and secret travel as an HTTP Basic header holding
    ''' the Base64 of "id:secret", and the grant fields go in a form body. A non-success status
    ''' throws with the response body in the message and leaves the stored tokens unchanged.
    ''' </summary>
    Private Async Function AcquireTokenAsync(form As Dictionary(Of String, String), cancel As CancellationToken) As Task
        Dim basic = Convert.ToBase64String(Encoding.ASCII.GetBytes(_clientId & ":" & _clientSecret))
        Using msg = New HttpRequestMessage(HttpMethod.Post, _tokenUrl)
            msg.Headers.Authorization = New AuthenticationHeaderValue("Basic", basic)
            msg.Content = New FormUrlEncodedContent(form)

            Using resp = Await _http.SendAsync(msg, cancel).ConfigureAwait(False)
                Dim body = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)
                If Not resp.IsSuccessStatusCode Then
                    Throw New HttpRequestException($"Token request failed ({CInt(resp.StatusCode)}): {body}")
                End If

                Dim tr = JsonConvert.DeserializeObject(Of OAuthTokenResponse)(body)
                If tr Is Nothing OrElse String.IsNullOrWhiteSpace(tr.access_token) Then
                    Throw New InvalidOperationException("Token response is missing access_token.")
                End If

                _accessToken = tr.access_token
                ' A response without a new refresh token keeps the old one, so refreshing can be
                ' repeated.
                If Not String.IsNullOrWhiteSpace(tr.refresh_token) Then _refreshToken = tr.refresh_token

                ' The expiry is set 60 seconds early so that a token is renewed before the server
                ' rejects it. An expires_in of 3600 gives an expiry 3540 seconds from now, and a
                ' missing or non-positive value is treated as 3600.
                Dim ttl As Integer = If(tr.expires_in <= 0, 3600, tr.expires_in)
                _tokenExpiryUtc = DateTime.UtcNow.AddSeconds(ttl - 60)
            End Using
        End Using
    End Function

#End Region

#Region " High-level endpoint methods "

    ''' <summary>
    ''' Renews only when the token is missing or expired. It prefers the refresh token, then uses
    ''' the client-credentials grant if AllowClientCredentialsFallback is set, and with neither it
    ''' throws before any API request is sent.
    ''' </summary>
    Private Async Function EnsureAccessTokenAsync(cancel As CancellationToken) As Task
        If String.IsNullOrWhiteSpace(_accessToken) OrElse DateTime.UtcNow >= _tokenExpiryUtc Then
            If Not String.IsNullOrWhiteSpace(_refreshToken) Then
                Await RefreshAccessTokenAsync(cancel).ConfigureAwait(False)
            ElseIf _allowClientCredentialsFallback Then
                Await AuthenticateClientCredentialsAsync(cancel).ConfigureAwait(False)
            Else
                Throw New InvalidOperationException("No access token available and no refresh token present. Load an auth-code token via SetKnownTokens(...) before calling APIs.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Makes up to five attempts. A success returns the raw body when T is String and otherwise the
    ''' body deserialized as T. A 429 or 5xx response is retried after a wait while attempts remain,
    ''' and any other non-success status throws at once with the status, reason and body.
    ''' </summary>
    Private Async Function SendJsonAsync(Of T)(method As HttpMethod, path As String,
                                           Optional query As IDictionary(Of String, String) = Nothing,
                                           Optional bodyObj As Object = Nothing,
                                           Optional cancel As CancellationToken = Nothing) As Task(Of T)

        Await EnsureAccessTokenAsync(cancel).ConfigureAwait(False)

        Dim maxAttempts As Integer = 5
        Dim attempt As Integer = 0

        Do
            attempt += 1
            Dim shouldRetry As Boolean = False
            Dim wait As TimeSpan = TimeSpan.Zero

            ' A new request message is built for each attempt, because HttpClient refuses to send
            ' the same HttpRequestMessage twice. The body is also serialized again each time.
            Using req = New HttpRequestMessage(method, BuildUrl(BaseUrl, path, query))
                ApplyAuthHeader(req)
                If bodyObj IsNot Nothing Then
                    req.Content = CreateJsonContent(bodyObj)
                End If

                Dim resp As HttpResponseMessage = Nothing
                Dim bodyText As String = Nothing

                Try
                    resp = Await _http.SendAsync(req, cancel).ConfigureAwait(False)
                    bodyText = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)
                    If resp.IsSuccessStatusCode Then
                        If GetType(T) Is GetType(String) Then
                            Return CType(CType(bodyText, Object), T)
                        Else
                            Return JsonConvert.DeserializeObject(Of T)(bodyText)
                        End If
                    End If

                    ' A 401 is retried only on the first attempt, and it uses up that attempt. When a
                    ' refresh token is stored the token is treated as expired and renewed; otherwise
                    ' the token check acquires a new token only when the stored one is missing or past
                    ' _tokenExpiryUtc. Any later 401 reaches the final Else and throws.
                    If resp.StatusCode = Net.HttpStatusCode.Unauthorized AndAlso attempt = 1 Then
                        ' Setting the expiry to MinValue makes the next check refresh the token
                        ' even though the stored one still looked valid.
                        If Not String.IsNullOrWhiteSpace(_refreshToken) Then _tokenExpiryUtc = DateTime.MinValue
                        Await EnsureAccessTokenAsync(cancel).ConfigureAwait(False)
                        Continue Do

                    ElseIf CInt(resp.StatusCode) = 429 Then
                        Dim ra = GetRetryAfter(resp)
                        ' Retry-After takes priority when present. Otherwise the backoff is used,
                        ' so attempt 2, for example, waits 1000 ms.
                        wait = If(ra, ComputeBackoff(attempt))

                        If attempt < maxAttempts Then
                            shouldRetry = True
                        Else
                            Throw New HttpRequestException($"HTTP {CInt(resp.StatusCode)} {resp.ReasonPhrase}: {bodyText}")
                        End If

                    ElseIf CInt(resp.StatusCode) >= 500 Then
                        If attempt < maxAttempts Then
                            wait = ComputeBackoff(attempt)
                            shouldRetry = True
                        Else
                            Throw New HttpRequestException($"HTTP {CInt(resp.StatusCode)} {resp.ReasonPhrase}: {bodyText}")
                        End If

                    Else
                        Throw New HttpRequestException($"HTTP {CInt(resp.StatusCode)} {resp.ReasonPhrase}: {bodyText}")
                    End If
                Finally
                    ' Runs on every path, including after a successful return, because by then the
                    ' body text has already been read.
                    resp?.Dispose()
                End Try

                If shouldRetry Then
                    ' If cancellation happens during the wait, a TaskCanceledException is thrown
                    ' rather than a retry being made.
                    Await Task.Delay(wait, cancel).ConfigureAwait(False)
                    Continue Do
                End If
            End Using
        Loop While attempt < maxAttempts

        Throw New HttpRequestException("Request failed after retry attempts.")
    End Function

    ''' <summary>
    ''' These wrappers only fix the HTTP method. Get and Delete send no body, while Post and Put
    ''' send the payload as JSON. DeleteAsync(Of String) returns the raw response body.
    ''' </summary>
    Public Function GetAsync(Of T)(path As String, Optional query As IDictionary(Of String, String) = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Get, path, query, Nothing, cancel)
    End Function

    Public Function PostAsync(Of TRequest, TResponse)(path As String, payload As TRequest, Optional cancel As CancellationToken = Nothing) As Task(Of TResponse)
        Return SendJsonAsync(Of TResponse)(HttpMethod.Post, path, Nothing, payload, cancel)
    End Function

    Public Function PutAsync(Of TRequest, TResponse)(path As String, payload As TRequest, Optional cancel As CancellationToken = Nothing) As Task(Of TResponse)
        Return SendJsonAsync(Of TResponse)(HttpMethod.Put, path, Nothing, payload, cancel)
    End Function

    Public Function DeleteAsync(Of T)(path As String, Optional cancel As CancellationToken = Nothing) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Delete, path, Nothing, Nothing, cancel)
    End Function

    ''' <summary>
    ''' accountKey is always sent. When it is Nothing, BuildUrl writes "accountKey=" with an empty
    ''' value. The page size and page token are added only when they are given.
    ''' </summary>
    Public Function GetUsersAsync(accountKey As String, Optional pageSize As Integer? = Nothing, Optional pageToken As String = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of PagedResponse(Of GtcUser))
        Dim query As New Dictionary(Of String, String) From {
            {"accountKey", accountKey}
        }
        If pageSize.HasValue Then query("pageSize") = pageSize.Value.ToString()
        If Not String.IsNullOrWhiteSpace(pageToken) Then query("pageToken") = pageToken
        Return GetAsync(Of PagedResponse(Of GtcUser))("users/v1/users", query, cancel)
    End Function

    ''' <summary>
    ''' The anonymous object serializes to
    ''' {"from":{"number":...},"to":{"number":...},"callerId":...}. The bracketed names are VB
    ''' keyword escapes and produce plain "from" and "to". A blank callerIdName leaves callerId as
    ''' Nothing, which Newtonsoft writes as null by default.
    ''' </summary>
    Public Function CreateCallAsync(fromNumber As String, toNumber As String, Optional callerIdName As String = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of GtcCall)
        Dim body As Object = New With {
            .[from] = New With {.number = fromNumber},
            .[to] = New With {.number = toNumber},
            .callerId = If(String.IsNullOrWhiteSpace(callerIdName), Nothing, New With {.name = callerIdName})
        }
        Return PostAsync(Of Object, GtcCall)("calls/v2/calls", body, cancel)
    End Function

    ''' <summary>
    ''' The topics and secret are passed through as given. A secret of Nothing is serialized as
    ''' null, like any other unset property.
    ''' </summary>
    Public Function CreateCallEventsSubscriptionAsync(targetUrl As String, topics As IEnumerable(Of String), Optional secret As String = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of GtcWebhookSubscription)
        Dim body As Object = New With {
            .targetUrl = targetUrl,
            .topics = topics,
            .secret = secret
        }
        Return PostAsync(Of Object, GtcWebhookSubscription)("call-events/v1/webhooks/subscriptions", body, cancel)
    End Function

    ''' <summary>
    ''' Uses page-number paging instead of the token paging of GetUsersAsync. With neither argument
    ''' the dictionary is empty, and BuildUrl adds no query string.
    ''' </summary>
    Public Function GetDevicesAsync(Optional page As Integer? = Nothing, Optional pageSize As Integer? = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of PagedResponse(Of GtcDevice))
        Dim query As New Dictionary(Of String, String)()
        If page.HasValue Then query("page") = page.Value.ToString()
        If pageSize.HasValue Then query("pageSize") = pageSize.Value.ToString()
        Return GetAsync(Of PagedResponse(Of GtcDevice))("web-calls/v1/devices", query, cancel)
    End Function

#End Region

#Region " IDisposable "

    ''' <summary>
    ''' The _disposed guard makes repeated calls do nothing. Only an HttpClient created by this
    ''' instance is disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                If _ownsHttp Then _http.Dispose()
            End If
            _disposed = True
        End If
    End Sub

    ''' <summary>
    ''' Calls the protected overload with disposing set to True, so a derived class can extend the
    ''' cleanup by overriding that overload.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
