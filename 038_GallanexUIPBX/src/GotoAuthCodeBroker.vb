Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

''' <summary>
''' The GoTo sign-in AuthBootstrap uses (written: no folder holds it): the interactive Authorization Code
''' flow over a loopback redirect, as SimpleGotoAuth does, on the port given, and the refresh of a stored
''' refresh token. Both exchange at the token endpoint with the client id and secret as Basic credentials.
''' </summary>
Public Class GotoAuthCodeBroker

    Private Const AuthorizeUrl As String = "https://authentication.logmeininc.com/oauth/authorize"
    Private Const TokenUrl As String = "https://authentication.logmeininc.com/oauth/token"

    Public Event Info(message As String)
    Public Event Success(message As String)
    Public Event Warning(message As String)
    Public Event [Error](message As String)
    Public Event AuthorizationUrlReady(url As String)

    ''' <summary>The token endpoint's answer (SimpleGotoAuth's token: access, refresh, expiry).</summary>
    Public Class TokenResponse
        Inherits SimpleGotoAuth.Token
    End Class

    ''' <summary>
    ''' Opens the authorize page in the browser, waits up to three minutes for the redirect to
    ''' http://127.0.0.1:{redirectPort}/callback/ (listened on listenPort: the same port) and exchanges its code.
    ''' </summary>
    Public Async Function AcquireTokensAsync(clientId As String, clientSecret As String, scopes As String(),
                                             redirectPort As String, listenPort As Integer,
                                             Optional cancel As CancellationToken = Nothing) As Task(Of TokenResponse)
        Dim redirectUri = "http://127.0.0.1:" & redirectPort & "/callback/"
        Dim scope = If(scopes Is Nothing, "", String.Join(" ", scopes))
        Dim authUrl = $"{AuthorizeUrl}?response_type=code&client_id={Uri.EscapeDataString(clientId)}&redirect_uri={Uri.EscapeDataString(redirectUri)}"
        If scope.Length > 0 Then authUrl &= $"&scope={Uri.EscapeDataString(scope)}"

        Using listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:" & listenPort & "/callback/")
            listener.Start()
            Try
                RaiseEvent AuthorizationUrlReady(authUrl)
                Try
                    Process.Start(authUrl)
                Catch ex As Exception
                    RaiseEvent Warning("Could not open the browser; open the authorization URL by hand.")
                End Try

                RaiseEvent Info("Waiting for the sign-in redirect on " & redirectUri)
                Dim contextTask = listener.GetContextAsync()
                Dim completed = Await Task.WhenAny(contextTask, Task.Delay(TimeSpan.FromMinutes(3), cancel)).ConfigureAwait(False)
                If completed IsNot contextTask Then
                    RaiseEvent [Error]("Authorization timed out.")
                    Throw New TimeoutException("Authorization timed out.")
                End If

                Dim ctx = contextTask.Result
                Dim code = ctx.Request.QueryString("code")
                Dim page = Encoding.UTF8.GetBytes("<html><body>Authorization complete. You can close this window.</body></html>")
                ctx.Response.ContentType = "text/html; charset=utf-8"
                ctx.Response.OutputStream.Write(page, 0, page.Length)
                ctx.Response.Close()
                If String.IsNullOrEmpty(code) Then
                    RaiseEvent [Error]("Authorization code missing in redirect.")
                    Throw New InvalidOperationException("Authorization code missing in redirect.")
                End If

                Dim form As New Dictionary(Of String, String) From {
                    {"grant_type", "authorization_code"},
                    {"code", code},
                    {"redirect_uri", redirectUri}
                }
                If scope.Length > 0 Then form("scope") = scope
                Dim tokens = Await ExchangeAsync(clientId, clientSecret, form, cancel).ConfigureAwait(False)
                RaiseEvent Success("Signed in.")
                Return tokens
            Finally
                Try
                    listener.Stop()
                Catch
                End Try
            End Try
        End Using
    End Function

    Public Function RefreshAsync(clientId As String, clientSecret As String, refreshToken As String,
                                 Optional cancel As CancellationToken = Nothing) As Task(Of TokenResponse)
        RaiseEvent Info("Refreshing the access token.")
        Return ExchangeAsync(clientId, clientSecret, New Dictionary(Of String, String) From {
            {"grant_type", "refresh_token"},
            {"refresh_token", refreshToken}
        }, cancel)
    End Function

    Private Async Function ExchangeAsync(clientId As String, clientSecret As String, form As Dictionary(Of String, String),
                                         cancel As CancellationToken) As Task(Of TokenResponse)
        Using client As New HttpClient()
            Dim req As New HttpRequestMessage(HttpMethod.Post, TokenUrl)
            req.Headers.Authorization = New AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.ASCII.GetBytes($"{clientId.Trim()}:{clientSecret.Trim()}")))
            req.Content = New FormUrlEncodedContent(form)
            Using rsp = Await client.SendAsync(req, cancel).ConfigureAwait(False)
                Dim json = Await rsp.Content.ReadAsStringAsync().ConfigureAwait(False)
                If Not rsp.IsSuccessStatusCode Then Throw New HttpRequestException($"Token request failed ({CInt(rsp.StatusCode)}): {json}")
                Dim tok = JsonConvert.DeserializeObject(Of TokenResponse)(json)
                If tok Is Nothing OrElse String.IsNullOrWhiteSpace(tok.AccessToken) Then Throw New InvalidOperationException("Token response missing access_token.")
                Return tok
            End Using
        End Using
    End Function

End Class
