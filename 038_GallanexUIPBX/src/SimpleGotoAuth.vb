' Runs an OAuth2 authorization code sign-in: the browser goes to the authorize endpoint while a
' local HttpListener waits for the redirect carrying the code. GetUserTokenAsync checks the
' returned state, then posts the code to the token endpoint with Basic client credentials and
' deserializes the JSON into Token. One RedirectUri constant serves as the listener prefix and as
' redirect_uri in both requests. Token reports an expiry a minute early, counted from when the
' object was built.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.IO
Imports Newtonsoft.Json
Imports System.Threading.Tasks

Public Module SimpleGotoAuth

    ' Defaults
    Private Const AuthorizeUrl As String = "https://authentication.logmeininc.com/oauth/authorize"
    Private Const TokenUrl As String = "https://authentication.logmeininc.com/oauth/token"
    ''' <summary>
    ''' This is also the listener prefix, so it keeps its trailing slash, and both outgoing requests
    ''' send this exact string as redirect_uri.
    ''' </summary>
    Private Const RedirectUri As String = "http://127.0.0.1:53123/callback/"

    Public Class Token
        <JsonProperty("access_token")> Public Property AccessToken As String
        <JsonProperty("refresh_token")> Public Property RefreshToken As String
        <JsonProperty("expires_in")> Public Property ExpiresIn As Integer  ' seconds
        ''' <summary>
        ''' Set when the object is constructed, which for a deserialized response is the moment the
        ''' JSON is parsed, not when the server issued the token.
        ''' </summary>
        Private ReadOnly _createdUtc As DateTime = DateTime.UtcNow
        <JsonIgnore> Public ReadOnly Property ExpiresAtUtc As DateTime
            Get
                ' Zero or negative is treated as an hour. For example, 1800 gives creation
                ' time plus 1740 seconds, counted from when this object was created.
                Dim secs As Integer = If(ExpiresIn <= 0, 3600, ExpiresIn)
                Return _createdUtc.AddSeconds(secs - 60) ' 1-min early refresh window
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Perform OAuth2 Authorization Code flow using Basic client auth.
    ''' Opens the browser to LogMeIn's authorize page, waits for the
    ''' redirect to 127.0.0.1, grabs the ?code=..., then exchanges it at /oauth/token.
    ''' </summary>
    ''' <param name="clientId">Your LogMeIn client id</param>
    ''' <param name="clientSecret">Your LogMeIn client secret</param>
    ''' <param name="scope">Optional scope</param>
    Public Async Function GetUserTokenAsync(clientId As String,
                                            clientSecret As String,
                                            Optional scope As String = Nothing) As Task(Of Token)

        If String.IsNullOrWhiteSpace(clientId) OrElse String.IsNullOrWhiteSpace(clientSecret) Then
            Throw New ArgumentException("clientId and clientSecret are required.")
        End If

        ' A random value of 32 hex digits that the redirect echoes back; the ordinal check below
        ' rejects any callback that does not carry it.
        Dim state = Guid.NewGuid().ToString("N")
        Dim authUrl = $"{AuthorizeUrl}?response_type=code&client_id={Uri.EscapeDataString(clientId)}&redirect_uri={Uri.EscapeDataString(RedirectUri)}&state={Uri.EscapeDataString(state)}"
        If Not String.IsNullOrWhiteSpace(scope) Then
            authUrl &= $"&scope={Uri.EscapeDataString(scope)}"
        End If

        Using listener As HttpListener = New HttpListener()
            listener.Prefixes.Add(RedirectUri)
            listener.Start()

            Try
                ' Open browser (best effort)
                Try
                    Process.Start(authUrl)
                Catch
                    ' If browser fails to open, user can copy/paste authUrl.
                End Try

                Dim contextTask = listener.GetContextAsync()
                ' Only the first request to the listener is read. If none arrives within three
                ' minutes the method throws, and stopping the listener in Finally ends the pending
                ' GetContextAsync.
                Dim completed = Await Task.WhenAny(contextTask, Task.Delay(TimeSpan.FromMinutes(3))).ConfigureAwait(False)
                If completed IsNot contextTask Then Throw New TimeoutException("Authorization timed out.")

                Dim ctx = contextTask.Result
                Dim code = ctx.Request.QueryString("code")
                Dim responseString = "<html><body>Authorization complete. You can close this window.</body></html>"
                Dim buffer = Encoding.UTF8.GetBytes(responseString)
                ctx.Response.StatusCode = 200
                ctx.Response.ContentType = "text/html; charset=utf-8"
                ctx.Response.ContentLength64 = buffer.Length
                ' The completion page is sent before the state and code are checked, so the
                ' browser shows success even when the method then throws.
                Using stream = ctx.Response.OutputStream
                    stream.Write(buffer, 0, buffer.Length)
                End Using

                If Not String.Equals(ctx.Request.QueryString("state"), state, StringComparison.Ordinal) Then Throw New InvalidOperationException("State mismatch in redirect.")
                If String.IsNullOrEmpty(code) Then Throw New InvalidOperationException("Authorization code missing in redirect.")

                Using client As New HttpClient()
                    ' The trimmed id and secret are joined as id:secret, ASCII-encoded, then
                    ' base64-encoded for the Basic header.
                    Dim basicCreds = Convert.ToBase64String(Encoding.ASCII.GetBytes($"{clientId.Trim()}:{clientSecret.Trim()}"))
                    Dim req As New HttpRequestMessage(HttpMethod.Post, TokenUrl)
                    req.Headers.Authorization = New AuthenticationHeaderValue("Basic", basicCreds)

                    Dim content As New Dictionary(Of String, String) From {
                    {"grant_type", "authorization_code"},
                    {"code", code},
                    {"redirect_uri", RedirectUri}
                }

                    ' Scope is sent again only when the caller gave one, matching the authorize
                    ' request.
                    If Not String.IsNullOrWhiteSpace(scope) Then content("scope") = scope

                    req.Content = New FormUrlEncodedContent(content)

                    Using rsp = Await client.SendAsync(req).ConfigureAwait(False)
                        Dim json = Await rsp.Content.ReadAsStringAsync().ConfigureAwait(False)
                        If Not rsp.IsSuccessStatusCode Then
                            ' The raw response body goes into the message so the server's error
                            ' details reach the caller.
                            Throw New HttpRequestException($"Token exchange failed ({CInt(rsp.StatusCode)}): {json}")
                        End If

                        Dim tok = JsonConvert.DeserializeObject(Of Token)(json)
                        ' Only a missing access_token is an error; without expires_in, ExpiresIn
                        ' stays 0 and expiry falls back to an hour.
                        If tok Is Nothing OrElse String.IsNullOrWhiteSpace(tok.AccessToken) Then
                            Throw New InvalidOperationException("Token response missing access_token.")
                        End If
                        Return tok
                    End Using
                End Using
            Finally
                ' Errors from Stop are swallowed so they cannot replace the returned token or an
                ' exception already in flight; Using then disposes the listener.
                Try
                    listener.Stop()
                Catch
                End Try
            End Try
        End Using
    End Function

End Module
