Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

''' <summary>
''' The GoTo sign-in AuthBootstrap uses (written: no folder holds it): SimpleGotoAuth's interactive
''' Authorization Code flow, and the refresh of a stored refresh token at the same token endpoint, with the
''' client id and secret as Basic credentials.
''' </summary>
Public Class GotoAuthCodeBroker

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
    ''' The interactive sign-in: SimpleGotoAuth's flow (its loopback redirect is port 53123, the port AuthBootstrap
    ''' passes as redirectPort and listenPort), its token handed on as the broker's.
    ''' </summary>
    Public Async Function AcquireTokensAsync(clientId As String, clientSecret As String, scopes As String(),
                                             redirectPort As String, listenPort As Integer,
                                             Optional cancel As CancellationToken = Nothing) As Task(Of TokenResponse)
        RaiseEvent Info("Waiting for the sign-in redirect on port " & redirectPort)
        Dim tok = Await SimpleGotoAuth.GetUserTokenAsync(clientId, clientSecret, If(scopes Is Nothing, Nothing, String.Join(" ", scopes))).ConfigureAwait(False)
        RaiseEvent Success("Signed in.")
        Return New TokenResponse With {.AccessToken = tok.AccessToken, .RefreshToken = tok.RefreshToken, .ExpiresIn = tok.ExpiresIn}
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
