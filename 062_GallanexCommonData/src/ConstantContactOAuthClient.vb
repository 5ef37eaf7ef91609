' Runs the OAuth authorization-code flow with PKCE against the configured endpoints and turns the
' token endpoint's JSON reply into an OAuthTokenResponse. LoginWithPkce builds a verifier, its
' SHA-256 challenge and a random state, then opens the authorize page in the default browser.
' CaptureAuthorizationCode waits on a local HttpListener at the redirect address for the browser
' to come back with a code. ExchangeCodeForToken and RefreshPkceToken both post a form body
' through PostFormUrlEncoded. The settings object is only read here, so storing the returned
' tokens is up to the caller.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Public NotInheritable Class ConstantContactOAuthClient

    ''' <summary>
    ''' Read on every call for client ID, endpoints, redirect address and refresh token, so later
    ''' changes to the same instance are seen by later calls.
    ''' </summary>
    Private ReadOnly _settings As ConstantContactSettings

    Public Sub New(settings As ConstantContactSettings)

        If settings Is Nothing Then
            Throw New ArgumentNullException(NameOf(settings))
        End If

        _settings = settings

        ' The setting is process-wide; the Or adds TLS 1.2 to the protocols already enabled
        ' instead of replacing them.
        ServicePointManager.SecurityProtocol =
            ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12

    End Sub

    Public Function LoginWithPkce() As OAuthTokenResponse

        ' This one normalized value is used for the authorize URL, the listener prefix and the
        ' token request, so all three match exactly.
        Dim redirectUri As String = NormalizeRedirectUri(_settings.RedirectUri)

        Dim codeVerifier As String = CreateCodeVerifier()
        Dim codeChallenge As String = CreateCodeChallenge(codeVerifier)
        ' The "N" format gives 32 hex digits with no dashes; CaptureAuthorizationCode rejects a
        ' redirect whose state differs from it.
        Dim state As String = Guid.NewGuid().ToString("N")

        ' Each variable part goes through EscapeDataString, so the space between the two scopes
        ' becomes %20; offline_access is the scope that asks for a refresh token.
        Dim authUrl As String =
            _settings.AuthorizeEndpoint &
            "?client_id=" & Uri.EscapeDataString(_settings.ClientId) &
            "&redirect_uri=" & Uri.EscapeDataString(redirectUri) &
            "&response_type=code" &
            "&scope=" & Uri.EscapeDataString("contact_data offline_access") &
            "&state=" & Uri.EscapeDataString(state) &
            "&code_challenge=" & Uri.EscapeDataString(codeChallenge) &
            "&code_challenge_method=S256"

        ' Blocks while pumping UI messages until the browser returns, the user cancels or 12
        ' minutes pass; every failure throws rather than returning an empty code.
        Dim code As String = CaptureAuthorizationCode(authUrl, redirectUri, state)

        Return ExchangeCodeForToken(code, codeVerifier, redirectUri)

    End Function

    ''' <summary>
    ''' Posts a refresh_token grant; no browser or listener is involved.
    ''' </summary>
    Public Function RefreshPkceToken() As OAuthTokenResponse

        ' The getter decrypts the stored value and yields an empty string when it cannot, so a
        ' token that cannot be decrypted also lands here.
        If String.IsNullOrWhiteSpace(_settings.RefreshToken) Then
            Throw New InvalidOperationException("Missing Constant Contact refresh token.")
        End If

        Dim redirectUri As String = NormalizeRedirectUri(_settings.RedirectUri)

        Dim values As New Dictionary(Of String, String) From {
            {"client_id", _settings.ClientId},
            {"redirect_uri", redirectUri},
            {"refresh_token", _settings.RefreshToken},
            {"grant_type", "refresh_token"}
        }

        Dim result As String = PostFormUrlEncoded(_settings.TokenEndpoint, values)

        Return OAuthTokenResponse.FromJson(result)

    End Function

    Private Function ExchangeCodeForToken(
        code As String,
        codeVerifier As String,
        redirectUri As String) As OAuthTokenResponse

        ' CaptureAuthorizationCode already rejects a blank code, so this guards only against
        ' direct calls.
        If String.IsNullOrWhiteSpace(code) Then
            Throw New InvalidOperationException("Authorization code is missing.")
        End If

        ' The verifier sent here is the plain value whose hash went out as code_challenge; the
        ' server hashes it again and must get the same result.
        Dim values As New Dictionary(Of String, String) From {
            {"client_id", _settings.ClientId},
            {"redirect_uri", redirectUri},
            {"code", code},
            {"code_verifier", codeVerifier},
            {"grant_type", "authorization_code"}
        }

        Dim result As String = PostFormUrlEncoded(_settings.TokenEndpoint, values)

        Return OAuthTokenResponse.FromJson(result)

    End Function

    Private Shared Function CaptureAuthorizationCode(
        authUrl As String,
        redirectUri As String,
        expectedState As String) As String

        ' -------------------------------------------------
        ' Local listener for OAuth redirect
        ' -------------------------------------------------

        Using listener As New HttpListener()

            ' HttpListener only accepts a prefix ending in "/", which NormalizeRedirectUri
            ' guarantees.
            listener.Prefixes.Add(redirectUri)

            Try
                ' Starting before the browser is launched means even an instant redirect finds the
                ' port listening; a failure here, such as a taken port or no URL reservation, is
                ' rethrown with the address in the message.
                listener.Start()
            Catch ex As HttpListenerException
                Throw New InvalidOperationException(
                    "Could not start local OAuth listener on " & redirectUri &
                    ". Try another localhost port or add a URL ACL. Details: " &
                    ex.Message, ex)
            End Try

            ' -------------------------------------------------
            ' Show wait form on UI thread and keep it responsive
            ' -------------------------------------------------

            Dim waitForm As OAuthWaitForm = Nothing
            Dim asyncResult As IAsyncResult = Nothing

            Try

                ' The form is handed the listener itself; cancellation is read back through
                ' IsCancelled on each poll.
                waitForm = New OAuthWaitForm(listener)
                waitForm.Show()
                waitForm.Refresh()


                ' -------------------------------------------------
                ' Open the authorization page in the browser
                ' -------------------------------------------------

                Process.Start(New ProcessStartInfo(authUrl) With {.UseShellExecute = True})

                ' -------------------------------------------------
                ' Wait for redirect with Application.DoEvents loop
                ' Allows wait form to repaint & animate
                ' -------------------------------------------------

                asyncResult = listener.BeginGetContext(Nothing, Nothing)

                Dim startTime As DateTime = DateTime.UtcNow
                Dim timeout As TimeSpan = TimeSpan.FromMinutes(12)
                Dim completed As Boolean = False

                ' Each pass pumps window messages with DoEvents and then waits up to 250 ms for a
                ' request, so the 12-minute limit allows about 2,880 passes.
                While DateTime.UtcNow.Subtract(startTime) < timeout

                    Application.DoEvents()

                    If waitForm IsNot Nothing AndAlso waitForm.IsCancelled Then
                        Throw New OperationCanceledException("Constant Contact authorization was cancelled.")
                    End If

                    ' A signalled handle means a request has arrived; only this first request is
                    ' read and answered.
                    If asyncResult.AsyncWaitHandle.WaitOne(
                        TimeSpan.FromMilliseconds(250)) Then

                        completed = True
                        Exit While

                    End If

                End While

                ' Stopping the listener releases the port before the exception leaves; the Using
                ' block disposes it too.
                If Not completed Then

                    listener.Stop()

                    Throw New TimeoutException(
                        "Timed out waiting for Constant Contact OAuth redirect.")

                End If

                ' Reached only after the handle signalled, so EndGetContext returns the waiting
                ' request without blocking.
                Dim context As HttpListenerContext =
                    listener.EndGetContext(asyncResult)

                ' -------------------------------------------------
                ' Close wait form before analyzing query data
                ' -------------------------------------------------

                If waitForm IsNot Nothing AndAlso Not waitForm.IsDisposed Then
                    ' The form is closed before the query checks; the Finally block closes it
                    ' again only if it is not yet disposed.
                    waitForm.CloseCompleted()
                End If

                ' QueryString gives Nothing for an absent key, which the blank checks below treat
                ' like an empty value.
                Dim code As String = context.Request.QueryString("code")
                Dim state As String = context.Request.QueryString("state")
                Dim errorText As String = context.Request.QueryString("error")

                ' Checks run in the order error, state, code, and each writes a page to the
                ' browser before throwing so the tab is not left waiting for a reply.
                If Not String.IsNullOrWhiteSpace(errorText) Then

                    ' The error text comes from the query string and is HTML-encoded before being
                    ' echoed into the page.
                    WriteBrowserResponse(
                        context,
                        "<html><body><h2>Constant Contact authorization failed.</h2><p>" &
                        WebUtility.HtmlEncode(errorText) &
                        "</p></body></html>")

                    Throw New InvalidOperationException(
                        "Constant Contact authorization failed: " & errorText)

                End If

                ' Ordinal comparison is exact and case-sensitive; a missing state (Nothing) never
                ' equals the generated one.
                If Not String.Equals(
                    state,
                    expectedState,
                    StringComparison.Ordinal) Then

                    WriteBrowserResponse(
                        context,
                        "<html><body><h2>State mismatch.</h2><p>" &
                        "Close this window and try again.</p></body></html>")

                    Throw New InvalidOperationException(
                        "OAuth state mismatch.")

                End If

                If String.IsNullOrWhiteSpace(code) Then

                    WriteBrowserResponse(
                        context,
                        "<html><body><h2>No authorization code returned.</h2></body></html>")

                    Throw New InvalidOperationException(
                        "No Constant Contact authorization code was returned.")

                End If

                WriteBrowserResponse(
                    context,
                    "<html><body><h2>Constant Contact connected.</h2>" &
                    "<p>You may close this window and return to ACT.</p></body></html>")

                Return code

            Finally

                ' Runs on every exit path, including cancellation, timeout and the exceptions
                ' above.
                If waitForm IsNot Nothing AndAlso Not waitForm.IsDisposed Then
                    waitForm.CloseCompleted()
                End If

            End Try

        End Using

    End Function

    ''' <summary>
    ''' Sends one POST and returns the raw response text; HttpWebRequest raises WebException for
    ''' non-success status codes, which becomes an InvalidOperationException carrying the server's
    ''' error body.
    ''' </summary>
    Private Shared Function PostFormUrlEncoded(
        url As String,
        values As Dictionary(Of String, String)) As String

        Dim body As String = BuildFormUrlEncodedBody(values)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(body)

        Dim request As HttpWebRequest =
            DirectCast(WebRequest.Create(url), HttpWebRequest)

        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        request.Accept = "application/json"
        ' ContentLength comes from the UTF-8 byte count, not the string length, and is set before
        ' the body is written.
        request.ContentLength = bytes.Length
        ' Both timeouts are in milliseconds, so each limit is 60 seconds.
        request.Timeout = 60000
        request.ReadWriteTimeout = 60000

        ' This write sits outside the Try, so a failure while opening the request stream surfaces
        ' as the original WebException.
        Using stream As Stream = request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
        End Using

        Try

            Using response As HttpWebResponse =
                DirectCast(request.GetResponse(),
                           HttpWebResponse)

                Using responseStream As Stream =
                    response.GetResponseStream()

                    Using reader As New StreamReader(responseStream)
                        Return reader.ReadToEnd()
                    End Using

                End Using

            End Using

        Catch ex As WebException

            Dim errorText As String = ReadWebExceptionResponse(ex)

            Throw New InvalidOperationException(
                "Constant Contact token request failed. " & errorText, ex)

        End Try

    End Function

    ''' <summary>
    ''' Joins escaped key=value pairs with "&amp;" in dictionary order; entries whose value is
    ''' Nothing are dropped and a Nothing dictionary gives "". For example code "a b" and grant_type
    ''' authorization_code become "code=a%20b&amp;grant_type=authorization_code".
    ''' </summary>
    Private Shared Function BuildFormUrlEncodedBody(
        values As Dictionary(Of String, String)) As String

        Dim parts As New List(Of String)()

        If values IsNot Nothing Then

            For Each item As KeyValuePair(Of String, String) In values

                If item.Value Is Nothing Then
                    Continue For
                End If

                parts.Add(
                    Uri.EscapeDataString(item.Key) & "=" &
                    Uri.EscapeDataString(item.Value))
            Next

        End If

        Return String.Join("&", parts.ToArray())

    End Function

    ''' <summary>
    ''' Prefers the server's response body and falls back to the exception message when there is no
    ''' response, no stream, or reading fails.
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

    ''' <summary>
    ''' ContentLength64 is set before anything is written, and closing the output stream sends the
    ''' reply to the browser.
    ''' </summary>
    Private Shared Sub WriteBrowserResponse(
        context As HttpListenerContext,
        html As String)

        Dim buffer() As Byte = Encoding.UTF8.GetBytes(html)

        context.Response.ContentType = "text/html"
        context.Response.ContentEncoding = Encoding.UTF8
        context.Response.ContentLength64 = buffer.Length

        context.Response.OutputStream.Write(
            buffer,
            0,
            buffer.Length)

        context.Response.OutputStream.Close()

    End Sub

    ''' <summary>
    ''' 48 random bytes encode to exactly 64 Base64 characters with no padding, inside the 43 to 128
    ''' characters PKCE allows.
    ''' </summary>
    Private Shared Function CreateCodeVerifier() As String

        Dim bytes(47) As Byte

        Using rng As RandomNumberGenerator =
            RandomNumberGenerator.Create()

            rng.GetBytes(bytes)

        End Using

        Return Base64UrlEncode(bytes)

    End Function

    ''' <summary>
    ''' The verifier is already Base64url text, so ASCII encoding is lossless; the 32-byte hash
    ''' becomes 44 Base64 characters, trimmed to 43 once its single "=" is removed.
    ''' </summary>
    Private Shared Function CreateCodeChallenge(
        verifier As String) As String

        Using sha As SHA256 = SHA256.Create()

            Dim bytes() As Byte =
                Encoding.ASCII.GetBytes(verifier)

            Dim hash() As Byte =
                sha.ComputeHash(bytes)

            Return Base64UrlEncode(hash)

        End Using

    End Function

    ''' <summary>
    ''' Turns standard Base64 into the URL-safe form: padding removed, "+" to "-", "/" to "_". For
    ''' example the bytes FB FF encode to "+/8=" and come out as "-_8".
    ''' </summary>
    Private Shared Function Base64UrlEncode(
        input() As Byte) As String

        Dim s As String =
            Convert.ToBase64String(input)

        s = s.TrimEnd("="c)
        s = s.Replace("+"c, "-"c)
        s = s.Replace("/"c, "_"c)

        Return s

    End Function

    ''' <summary>
    ''' A blank value falls back to the same loopback default the settings class uses; otherwise a
    ''' missing trailing "/" is appended, so ".../callback" becomes ".../callback/".
    ''' </summary>
    Private Shared Function NormalizeRedirectUri(uri As String) As String

        If String.IsNullOrWhiteSpace(uri) Then
            Return "http://127.0.0.1:61873/"
        End If

        If uri.EndsWith("/") Then
            Return uri
        End If

        Return uri & "/"

    End Function

End Class
