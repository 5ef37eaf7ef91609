' Provides static entry points that scripts call inside a running ACT host to open dialogs, create
' and link contacts, companies, groups, opportunities, activities, histories, notes and custom
' sub-entity records, and to obtain OAuth access tokens. Most ACT helpers take the current record
' from HostApplication.ApplicationState and branch on HostApplication.CurrentViewName, so one call
' can act differently in each view. A token request loads the stored settings, shows a setup form
' if there are none, and then reuses, refreshes or newly requests a token before saving the
' settings again. Every token call goes through PostOAuthTokenRequest and ApplyOAuthTokenResponse,
' and the only state shared between calls is one DPAPI-protected JSON file per ACT database and
' provider.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports Act.Framework.SupplementalFiles
Imports Act.UI
Imports Act.UI.Contacts
Imports Act.UI.Companies
Imports Act.UI.Groups
Imports Act.UI.Opportunities
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading.Tasks

Imports Gallanex.Common.Classes.ACTData


''' <summary>
''' Holds only Shared members plus the nested settings class, so scripts call Script.Method without
''' creating an instance.
''' </summary>
Public Class Script

    ''' <summary>
    ''' Shows the runner form modally for the given host. A missing host or any exception ends in a
    ''' message box instead of propagating to the calling script, and the exception is also written
    ''' to the error log.
    ''' </summary>
    Public Shared Sub OpenZapierApiRunner(hostApplication As ActApplication)
        Try
            If hostApplication Is Nothing Then
                MessageBox.Show("ACT is not available.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            ' Using disposes the form once ShowDialog returns, because a form shown modally is not
            ' disposed when it closes.
            Using frm As New FrmZapierApiRunner(hostApplication)
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            LogError.Write(ex, "OpenZapierApiRunner")
            MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as OpenZapierApiRunner for the contact push form: a null host and
    ''' any error are reported to the user and logged, never thrown to the script.
    ''' </summary>
    Public Shared Sub PushContactToConstantContact(hostApplication As Act.UI.ActApplication)
        Try
            If hostApplication Is Nothing Then
                MessageBox.Show("ACT is not available.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Using frm As New ConstantContactFrm(hostApplication)
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            LogError.Write(ex, "PushContactToConstantContact")
            MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a usable access token for providerName, or an empty string when the user cancels the
    ''' setup form or the stored grant type cannot produce a token. With no defaults, a first-time
    ''' setup form opens with only its own built-in values.
    ''' </summary>
    Public Shared Function GetOAuthAccessToken(
    ByVal HostApplication As Act.UI.ActApplication,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal providerName As String) As String

        Return GetOAuthAccessTokenInternal(HostApplication, HostFramework, providerName, Nothing)

    End Function

    ''' <summary>
    ''' Shared by both public overloads, and the order of checks matters. A stored manual token wins
    ''' outright, then an unexpired cached token, then a refresh token, and only then a fresh
    ''' client-credentials or PKCE request. Each path that obtains a new token saves the settings
    ''' again so the next call can reuse it. Failures of token requests throw and are not caught
    ''' here.
    ''' </summary>
    Private Shared Function GetOAuthAccessTokenInternal(
    ByVal HostApplication As Act.UI.ActApplication,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal providerName As String,
    ByVal defaults As OAuthConnectionSettings) As String

        ' Blank names are rejected before any file is touched; MakeSafeFileName would otherwise
        ' turn them into its fallback name and give all blank providers the same file.
        If String.IsNullOrWhiteSpace(providerName) Then
            Throw New ArgumentException("Provider name is required.", NameOf(providerName))
        End If

        ' Sets the process-wide protocol to TLS 1.2 only, which also applies to any later
        ' HttpWebRequest made elsewhere in the same process.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' Stored settings take precedence over defaults. The defaults are used only when no file
        ' exists yet for this database and provider.
        Dim settings As OAuthConnectionSettings =
        LoadOAuthConnectionSettings(HostFramework, providerName)

        If settings Is Nothing Then
            ' Aligns the prefilled provider name with the requested one. This writes to the object
            ' the caller passed in.
            If defaults IsNot Nothing Then
                defaults.ProviderName = providerName
            End If

            settings = ShowOAuthConnectionSetupForm(providerName, defaults)

            ' Nothing here means the setup dialog was cancelled. Missing required values in the
            ' form throw instead of returning Nothing.
            If settings Is Nothing Then
                MessageBox.Show(providerName & " is not connected.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return String.Empty
            End If

            ' The settings are saved before any token request, so the connection details are kept
            ' even if the request below fails.
            SaveOAuthConnectionSettings(HostFramework, settings)
        End If

        ' Manual mode never refreshes or requests a token; whatever token was typed in is returned
        ' as it is, or an empty string if none was stored.
        If String.Equals(settings.GrantType, "manual_bearer_token", StringComparison.OrdinalIgnoreCase) Then
            Return If(settings.AccessToken, String.Empty)
        End If

        ' Settings that were never given an expiry carry Date's default value, so their token
        ' counts as expired and control falls through to the request paths.
        If Not String.IsNullOrWhiteSpace(settings.AccessToken) AndAlso Date.UtcNow < settings.AccessTokenExpiresUtc Then
            Return settings.AccessToken
        End If

        ' The refresh token is tried before the grant type is looked at, so a PKCE or
        ' client-credentials connection that holds one renews silently. A failing refresh throws
        ' out of this method and does not fall back to a full grant.
        If Not String.IsNullOrWhiteSpace(settings.RefreshToken) Then
            RefreshOAuthAccessToken(settings)
            SaveOAuthConnectionSettings(HostFramework, settings)
            Return settings.AccessToken
        End If

        ' Client credentials need no user interaction. They are requested again whenever the
        ' cached token has expired and no refresh token is stored.
        If String.Equals(settings.GrantType, "client_credentials", StringComparison.OrdinalIgnoreCase) Then
            RequestClientCredentialsToken(settings)
            SaveOAuthConnectionSettings(HostFramework, settings)
            Return settings.AccessToken
        End If

        ' PKCE opens the browser and waits for the user, so it is the last automatic option.
        If String.Equals(settings.GrantType, "authorization_code_pkce", StringComparison.OrdinalIgnoreCase) Then
            RequestAuthorizationCodePkceToken(settings)
            SaveOAuthConnectionSettings(HostFramework, settings)
            Return settings.AccessToken
        End If

        ' Reached for the refresh_token grant type when no refresh token is stored, or for any
        ' grant type string not handled above.
        MessageBox.Show(providerName & " is not authorized. Please connect " & providerName & " before running this script.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return String.Empty

    End Function

    ''' <summary>
    ''' Overload used when a script supplies the provider's endpoints and client details. These
    ''' values only prefill the setup form for a first connection. Once a settings file exists for
    ''' this database and provider, the arguments are ignored and the stored values are used.
    ''' </summary>
    Public Shared Function GetOAuthAccessToken(
    ByVal HostApplication As Act.UI.ActApplication,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal providerName As String,
    ByVal grantType As String,
    ByVal authorizationUrl As String,
    ByVal tokenUrl As String,
    ByVal clientId As String,
    ByVal clientSecret As String,
    ByVal redirectUrl As String,
    ByVal scope As String,
    ByVal clientAuthenticationMode As String) As String

        Dim defaults As New OAuthConnectionSettings()

        defaults.ProviderName = providerName
        defaults.GrantType = grantType
        defaults.AuthorizationUrl = authorizationUrl
        defaults.TokenUrl = tokenUrl
        defaults.ClientId = clientId
        defaults.ClientSecret = clientSecret
        defaults.RedirectUrl = redirectUrl
        defaults.Scope = scope
        defaults.ClientAuthenticationMode = clientAuthenticationMode

        Return GetOAuthAccessTokenInternal(HostApplication, HostFramework, providerName, defaults)

    End Function
    ''' <summary>
    ''' Builds a fixed-size dialog in code, prefills it from defaults, and turns the entered values
    ''' into a settings object. It returns Nothing on cancel and throws when required values are
    ''' missing, so the dialog is not shown again for corrections.
    ''' </summary>
    Private Shared Function ShowOAuthConnectionSetupForm(
    ByVal providerName As String,
    Optional ByVal defaults As OAuthConnectionSettings = Nothing) As OAuthConnectionSettings

        Using frm As New Form()

        frm.Text = "Connect " & providerName
        frm.StartPosition = FormStartPosition.CenterParent
        frm.FormBorderStyle = FormBorderStyle.FixedDialog
        frm.MaximizeBox = False
        frm.MinimizeBox = False
        frm.Width = 700
        frm.Height = 520

        ' Labels start at marginLeft and fields at fieldLeft, so a label of 20 + 160 pixels ends
        ' 10 pixels before the field column at 190.
        Dim marginLeft As Integer = 20
        Dim labelWidth As Integer = 160
        Dim fieldLeft As Integer = 190
        Dim fieldWidth As Integer = 455

        ' y moves down the form one rowHeight per row, and each field sits 2 pixels above its
        ' label. For example, the third row's label is at 20 + 2 × 34 = 88 and its field at 86.
        Dim y As Integer = 20
        Dim rowHeight As Integer = 34

        Dim lblGrantType As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Grant Type:"
    }

        Dim cboGrantType As New ComboBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = 260,
        .DropDownStyle = ComboBoxStyle.DropDownList
    }
        ' These strings are the exact grant-type values that GetOAuthAccessTokenInternal compares
        ' against; index 0 makes PKCE the default.
        cboGrantType.Items.Add("authorization_code_pkce")
        cboGrantType.Items.Add("client_credentials")
        cboGrantType.Items.Add("refresh_token")
        cboGrantType.Items.Add("manual_bearer_token")
        cboGrantType.SelectedIndex = 0

        y += rowHeight

        Dim lblAuthorizationUrl As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Authorization URL:"
    }

        Dim txtAuthorizationUrl As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        y += rowHeight

        Dim lblTokenUrl As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Token URL:"
    }

        Dim txtTokenUrl As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        y += rowHeight

        Dim lblClientId As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Client ID:"
    }

        Dim txtClientId As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        y += rowHeight

        Dim lblClientSecret As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Client Secret:"
    }

        ' Masks the secret on screen only. The value is still written to the settings file with
        ' the other properties.
        Dim txtClientSecret As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth,
        .UseSystemPasswordChar = True
    }

        y += rowHeight

        Dim lblRedirectUrl As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Redirect URL:"
    }

        Dim txtRedirectUrl As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth,
        .Text = "http://127.0.0.1:61873/"
    }

        y += rowHeight

        Dim lblScope As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Scope:"
    }

        Dim txtScope As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        y += rowHeight

        Dim lblClientAuthenticationMode As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Client Auth Mode:"
    }

        Dim cboClientAuthenticationMode As New ComboBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = 260,
        .DropDownStyle = ComboBoxStyle.DropDownList
    }
        ' post_body sends the secret in the form body and basic_header sends it in an
        ' Authorization header. PostOAuthTokenRequest recognises only these two values.
        cboClientAuthenticationMode.Items.Add("post_body")
        cboClientAuthenticationMode.Items.Add("basic_header")
        cboClientAuthenticationMode.SelectedIndex = 0

        y += rowHeight

        Dim lblAccessToken As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Access Token:"
    }

        ' Outside manual mode, a token typed here gets no expiry, so it counts as expired on first
        ' use. A refresh token entered below is then used to get a new one.
        Dim txtAccessToken As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        y += rowHeight

        Dim lblRefreshToken As New Label() With {
        .Left = marginLeft,
        .Top = y,
        .Width = labelWidth,
        .Text = "Refresh Token:"
    }

        Dim txtRefreshToken As New TextBox() With {
        .Left = fieldLeft,
        .Top = y - 2,
        .Width = fieldWidth
    }

        ' An extra 20 pixels separates the buttons from the last field row. After ten rows the
        ' buttons sit at 20 + 10 × 34 + 20 = 380.
        y += rowHeight + 20

        ' Setting DialogResult on the button closes the dialog with OK without needing any click
        ' handler.
        Dim btnOK As New Button() With {
        .Text = "Save / Connect",
        .Left = 430,
        .Width = 105,
        .Top = y,
        .DialogResult = DialogResult.OK
    }

        Dim btnCancel As New Button() With {
        .Text = "Cancel",
        .Left = 545,
        .Width = 85,
        .Top = y,
        .DialogResult = DialogResult.Cancel
    }

        frm.Controls.AddRange(New Control() {
        lblGrantType, cboGrantType,
        lblAuthorizationUrl, txtAuthorizationUrl,
        lblTokenUrl, txtTokenUrl,
        lblClientId, txtClientId,
        lblClientSecret, txtClientSecret,
        lblRedirectUrl, txtRedirectUrl,
        lblScope, txtScope,
        lblClientAuthenticationMode, cboClientAuthenticationMode,
        lblAccessToken, txtAccessToken,
        lblRefreshToken, txtRefreshToken,
        btnOK, btnCancel
    })

        ' Enter and Esc map to the two buttons.
        frm.AcceptButton = btnOK
        frm.CancelButton = btnCancel

        ' Only non-blank defaults overwrite the form's values, so a blank RedirectUrl in defaults
        ' keeps the loopback address.
        If defaults IsNot Nothing Then
            If Not String.IsNullOrWhiteSpace(defaults.GrantType) Then
                ' SelectedItem is matched by value against the listed strings, so defaults must
                ' use the same spelling as the items added above.
                cboGrantType.SelectedItem = defaults.GrantType
            End If

            If Not String.IsNullOrWhiteSpace(defaults.AuthorizationUrl) Then
                txtAuthorizationUrl.Text = defaults.AuthorizationUrl
            End If

            If Not String.IsNullOrWhiteSpace(defaults.TokenUrl) Then
                txtTokenUrl.Text = defaults.TokenUrl
            End If

            If Not String.IsNullOrWhiteSpace(defaults.ClientId) Then
                txtClientId.Text = defaults.ClientId
            End If

            If Not String.IsNullOrWhiteSpace(defaults.ClientSecret) Then
                txtClientSecret.Text = defaults.ClientSecret
            End If

            If Not String.IsNullOrWhiteSpace(defaults.RedirectUrl) Then
                txtRedirectUrl.Text = defaults.RedirectUrl
            End If

            If Not String.IsNullOrWhiteSpace(defaults.Scope) Then
                txtScope.Text = defaults.Scope
            End If

            If Not String.IsNullOrWhiteSpace(defaults.ClientAuthenticationMode) Then
                cboClientAuthenticationMode.SelectedItem = defaults.ClientAuthenticationMode
            End If
        End If

        ' Validation runs after the dialog has closed. An error here reaches the caller instead of
        ' letting the user correct the entry.
        If frm.ShowDialog() <> DialogResult.OK Then
            Return Nothing
        End If

        Dim settings As New OAuthConnectionSettings()

        settings.ProviderName = providerName
        ' Combo box values are taken without trimming because they can only be one of the listed
        ' items.
        settings.GrantType = cboGrantType.Text
        settings.AuthorizationUrl = txtAuthorizationUrl.Text.Trim()
        settings.TokenUrl = txtTokenUrl.Text.Trim()
        settings.ClientId = txtClientId.Text.Trim()
        settings.ClientSecret = txtClientSecret.Text.Trim()
        settings.RedirectUrl = txtRedirectUrl.Text.Trim()
        settings.Scope = txtScope.Text.Trim()
        settings.ClientAuthenticationMode = cboClientAuthenticationMode.Text
        settings.AccessToken = txtAccessToken.Text.Trim()
        settings.RefreshToken = txtRefreshToken.Text.Trim()

        ' Manual mode needs only the token; the URLs and client ID are not checked.
        If String.Equals(settings.GrantType, "manual_bearer_token", StringComparison.OrdinalIgnoreCase) Then
            If String.IsNullOrWhiteSpace(settings.AccessToken) Then
                Throw New Exception("Access Token is required for manual bearer token mode.")
            End If

            ' Gives the manual token an expiry ten years ahead of now, so it also passes the
            ' cached-token check in GetOAuthAccessTokenInternal.
            settings.AccessTokenExpiresUtc = Date.UtcNow.AddYears(10)
            Return settings
        End If

        ' Every non-manual grant posts to the token endpoint with a client ID, so both are
        ' required here. The authorization and redirect URLs that PKCE needs are checked later in
        ' RequestAuthorizationCodePkceToken.
        If String.IsNullOrWhiteSpace(settings.TokenUrl) Then
            Throw New Exception("Token URL is required.")
        End If

        If String.IsNullOrWhiteSpace(settings.ClientId) Then
            Throw New Exception("Client ID is required.")
        End If

        ' Falls back to post_body, the same value the combo box selects by default.
        If String.IsNullOrWhiteSpace(settings.ClientAuthenticationMode) Then
            settings.ClientAuthenticationMode = "post_body"
        End If

        Return settings
        End Using

    End Function

    ''' <summary>
    ''' Exchanges the stored refresh token for a new access token and updates settings in place. The
    ''' caller saves the result.
    ''' </summary>
    Private Shared Sub RefreshOAuthAccessToken(ByVal settings As OAuthConnectionSettings)

        ' client_id is added here explicitly. PostOAuthTokenRequest adds the secret according to
        ' the authentication mode.
        Dim values As New Dictionary(Of String, String)()

        values.Add("grant_type", "refresh_token")
        values.Add("refresh_token", settings.RefreshToken)
        values.Add("client_id", settings.ClientId)

        Dim responseText As String =
        PostOAuthTokenRequest(settings, values)

        ' May replace RefreshToken as well as AccessToken when the server rotates it.
        ApplyOAuthTokenResponse(settings, responseText)

    End Sub

    ''' <summary>
    ''' Plain data carrier serialized to JSON by SaveOAuthConnectionSettings. Every property,
    ''' including the tokens and the client secret, is written to the protected file.
    ''' </summary>
    Public Class OAuthConnectionSettings
        Public Property ProviderName As String
        Public Property AuthorizationUrl As String
        Public Property TokenUrl As String
        Public Property ClientId As String
        Public Property ClientSecret As String
        Public Property RedirectUrl As String
        Public Property Scope As String
        Public Property GrantType As String
        Public Property ClientAuthenticationMode As String
        Public Property AccessToken As String
        Public Property RefreshToken As String
        ''' <summary>
        ''' UTC moment after which GetOAuthAccessTokenInternal stops reusing AccessToken.
        ''' ApplyOAuthTokenResponse sets it five minutes before the server's stated expiry.
        ''' </summary>
        Public Property AccessTokenExpiresUtc As Date
    End Class

    ''' <summary>
    ''' Requests a token with the client_credentials grant. The secret is added later by
    ''' PostOAuthTokenRequest according to ClientAuthenticationMode.
    ''' </summary>
    Private Shared Sub RequestClientCredentialsToken(ByVal settings As OAuthConnectionSettings)

        Dim values As New Dictionary(Of String, String)()

        values.Add("grant_type", "client_credentials")
        values.Add("client_id", settings.ClientId)

        ' Scope is omitted from the form when blank.
        If Not String.IsNullOrWhiteSpace(settings.Scope) Then
            values.Add("scope", settings.Scope)
        End If

        Dim responseText As String =
        PostOAuthTokenRequest(settings, values)

        ApplyOAuthTokenResponse(settings, responseText)

    End Sub

    ''' <summary>
    ''' Runs the full PKCE authorization-code flow. It builds the authorize URL with an S256
    ''' challenge and a random state, gets the code from the browser, and then redeems the code
    ''' together with the verifier.
    ''' </summary>
    Private Shared Sub RequestAuthorizationCodePkceToken(ByVal settings As OAuthConnectionSettings)

        If String.IsNullOrWhiteSpace(settings.AuthorizationUrl) Then
            Throw New Exception("Authorization URL is required for authorization_code_pkce.")
        End If

        If String.IsNullOrWhiteSpace(settings.RedirectUrl) Then
            Throw New Exception("Redirect URL is required for authorization_code_pkce.")
        End If

        ' The verifier stays in memory and is sent only in the token request below. The
        ' authorization URL carries only its SHA-256 challenge.
        Dim codeVerifier As String = CreatePkceCodeVerifier()
        Dim codeChallenge As String = CreatePkceCodeChallenge(codeVerifier)
        ' A 32-character hex GUID (format N) used as the state value that
        ' GetAuthorizationCodeFromBrowser compares on the loopback path.
        Dim state As String = Guid.NewGuid().ToString("N")

        ' Appends with & when the configured URL already has a query string and starts one with ?
        ' otherwise; every value is percent-encoded. For example, a URL that already ends in
        ' ?tenant=a continues with &response_type=code&client_id=…
        Dim authUrl As String =
        settings.AuthorizationUrl &
        If(settings.AuthorizationUrl.Contains("?"), "&", "?") &
        "response_type=code" &
        "&client_id=" & Uri.EscapeDataString(settings.ClientId) &
        "&redirect_uri=" & Uri.EscapeDataString(settings.RedirectUrl) &
        "&state=" & Uri.EscapeDataString(state) &
        "&code_challenge=" & Uri.EscapeDataString(codeChallenge) &
        "&code_challenge_method=S256"

        If Not String.IsNullOrWhiteSpace(settings.Scope) Then
            authUrl &= "&scope=" & Uri.EscapeDataString(settings.Scope)
        End If

        ' Blocks until a code is received, the user pastes one, or the three-minute loopback wait
        ' gives way to the manual prompt.
        Dim authorizationCode As String =
        GetAuthorizationCodeFromBrowser(settings.RedirectUrl, authUrl, state)

        ' Covers both a cancelled paste prompt and a redirect that carried no code parameter.
        If String.IsNullOrWhiteSpace(authorizationCode) Then
            Throw New Exception("Authorization code was not returned.")
        End If

        Dim values As New Dictionary(Of String, String)()

        ' The same RedirectUrl that went into the authorize request is sent again here, as the
        ' token endpoint expects the two to match.
        values.Add("grant_type", "authorization_code")
        values.Add("code", authorizationCode)
        values.Add("redirect_uri", settings.RedirectUrl)
        values.Add("client_id", settings.ClientId)
        values.Add("code_verifier", codeVerifier)

        Dim responseText As String =
        PostOAuthTokenRequest(settings, values)

        ApplyOAuthTokenResponse(settings, responseText)

    End Sub

    ''' <summary>
    ''' Gets an authorization code either by listening on a loopback redirect URL or, if that is not
    ''' possible or fails, by asking the user to paste the code or the full redirect URL.
    ''' </summary>
    Private Shared Function GetAuthorizationCodeFromBrowser(
    ByVal redirectUrl As String,
    ByVal authorizationUrl As String,
    ByVal expectedState As String) As String

        Try
            ' Only plain-http loopback redirects are listened for. Any other redirect skips
            ' straight to the manual prompt below.
            If redirectUrl.StartsWith("http://127.0.0.1", StringComparison.OrdinalIgnoreCase) OrElse
           redirectUrl.StartsWith("http://localhost", StringComparison.OrdinalIgnoreCase) Then

                Dim listener As New HttpListener()

                ' HttpListener prefixes must end with a slash, so one is appended when it is
                ' missing.
                Dim prefix As String = redirectUrl

                If Not prefix.EndsWith("/") Then
                    prefix &= "/"
                End If

                listener.Prefixes.Add(prefix)
                ' The listener starts before the browser opens, so the redirect cannot arrive
                ' while nothing is listening.
                listener.Start()

                System.Diagnostics.Process.Start(authorizationUrl)

                ' Waits for the first request to reach the prefix; that request is taken as the
                ' redirect.
                Dim asyncResult As IAsyncResult = listener.BeginGetContext(Nothing, Nothing)

                ' Three-minute limit. On timeout the listener is stopped and the exception sends
                ' control to the Catch, which falls back to the manual prompt.
                If Not asyncResult.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(3)) Then
                    listener.Stop()
                    Throw New TimeoutException("Timed out waiting for OAuth redirect.")
                End If

                Dim context As HttpListenerContext = listener.EndGetContext(asyncResult)

                ' The full URL, query string included, is parsed. A missing code gives an empty
                ' string, which RequestAuthorizationCodePkceToken rejects.
                Dim requestUri As String = context.Request.Url.ToString()

                Dim code As String = GetQueryValue(requestUri, "code")
                Dim state As String = GetQueryValue(requestUri, "state")

                ' The browser tab receives this page so the user can see that the redirect was
                ' handled.
                Dim responseHtml As String =
                "<html><body style='font-family:Segoe UI'>" &
                "<h2>Impact AI Studio is connected.</h2>" &
                "<p>You may close this browser window.</p>" &
                "</body></html>"

                Dim buffer As Byte() = System.Text.Encoding.UTF8.GetBytes(responseHtml)
                context.Response.ContentType = "text/html"
                ' ContentLength64 is set before writing, and closing the output stream sends the
                ' response before the listener is stopped.
                context.Response.ContentLength64 = buffer.Length
                context.Response.OutputStream.Write(buffer, 0, buffer.Length)
                context.Response.OutputStream.Close()

                listener.Stop()

                ' State is compared only when one was expected. A mismatch throws, and the Catch
                ' turns that into the manual prompt.
                If Not String.IsNullOrWhiteSpace(expectedState) AndAlso
               Not String.Equals(expectedState, state, StringComparison.Ordinal) Then
                    Throw New Exception("OAuth state validation failed.")
                End If

                Return code

            End If

        Catch ex As Exception
            ' Shown for every failure inside the loopback branch, including a timeout or a state
            ' mismatch, not only for a listener that could not start.
            MessageBox.Show(
            "Could not start the local OAuth listener. The browser will still open. " &
            "After authorizing, copy the authorization code or final redirect URL and paste it into the next prompt." &
            Environment.NewLine & Environment.NewLine & ex.Message,
            "Impact AI Studio",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning)
        End Try

        ' Reached after a failure or for non-loopback redirects. It opens the browser again so the
        ' user can authorize and copy the result.
        System.Diagnostics.Process.Start(authorizationUrl)

        Dim redirectOrCode As String =
        InputBox(
        "After authorizing, paste the authorization code or the full redirect URL here:",
        "Impact AI Studio OAuth")

        ' An empty or cancelled prompt returns an empty string, which the caller rejects.
        If String.IsNullOrWhiteSpace(redirectOrCode) Then
            Return String.Empty
        End If

        ' Input containing code= is parsed as a URL or query string, and anything else is taken as
        ' the bare code. For example, pasting ?code=abc&state=x returns abc.
        If redirectOrCode.IndexOf("code=", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Return GetQueryValue(redirectOrCode, "code")
        End If

        Return redirectOrCode.Trim()

    End Function
    ''' <summary>
    ''' Posts a form-encoded token request to settings.TokenUrl and returns the raw response body.
    ''' It adds client_id when missing and adds the client secret according to
    ''' ClientAuthenticationMode, which modifies the dictionary passed in. An HTTP error status
    ''' becomes an Exception whose message includes the server's error body.
    ''' </summary>
    Private Shared Function PostOAuthTokenRequest(
    ByVal settings As OAuthConnectionSettings,
    ByVal values As Dictionary(Of String, String)) As String

        ' A Nothing dictionary is replaced, so callers may send only the client fields.
        If values Is Nothing Then
            values = New Dictionary(Of String, String)()
        End If

        If Not values.ContainsKey("client_id") Then
            values.Add("client_id", settings.ClientId)
        End If

        ' In post_body mode the secret goes into the form. The indexer assigns instead of calling
        ' Add, so an existing client_secret entry is replaced rather than causing a duplicate-key
        ' error.
        If String.Equals(settings.ClientAuthenticationMode, "post_body", StringComparison.OrdinalIgnoreCase) Then
            If Not String.IsNullOrWhiteSpace(settings.ClientSecret) Then
                values("client_secret") = settings.ClientSecret
            End If
        End If

        ' Encoded as UTF-8 so that ContentLength can be set to the exact byte count below.
        Dim requestBody As String =
        BuildFormUrlEncodedBody(values)

        Dim requestBytes As Byte() =
        System.Text.Encoding.UTF8.GetBytes(requestBody)

        Dim req As HttpWebRequest =
        DirectCast(WebRequest.Create(settings.TokenUrl), HttpWebRequest)

        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"
        req.Accept = "application/json"
        req.ContentLength = requestBytes.Length
        ' Both timeouts are 120000 ms, which is two minutes, covering the request itself and the
        ' reads and writes of the streams.
        req.Timeout = 120000
        req.ReadWriteTimeout = 120000

        ' In basic_header mode the form carries no secret; ClientId:ClientSecret is Base64-encoded
        ' into the header instead. With a blank secret no header is added and only client_id is
        ' sent in the form.
        If String.Equals(settings.ClientAuthenticationMode, "basic_header", StringComparison.OrdinalIgnoreCase) Then
            If Not String.IsNullOrWhiteSpace(settings.ClientSecret) Then
                Dim credentials As String = settings.ClientId & ":" & settings.ClientSecret
                Dim encodedCredentials As String = Convert.ToBase64String(
                System.Text.Encoding.UTF8.GetBytes(credentials))

                req.Headers.Add("Authorization", "Basic " & encodedCredentials)
            End If
        End If

        ' The body must be fully written and the request stream closed before GetResponse is
        ' called.
        Using stream As IO.Stream = req.GetRequestStream()
            stream.Write(requestBytes, 0, requestBytes.Length)
        End Using

        Try
            ' The whole body is read as text; ApplyOAuthTokenResponse parses it as JSON.
            Using resp As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                Using stream As IO.Stream = resp.GetResponseStream()
                    Using reader As New IO.StreamReader(stream)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            End Using

        Catch ex As WebException
            ' A WebException for an error status still carries the response. Its body is read so
            ' that the thrown message shows the server's reason.
            Dim detail As String = ""

            If ex.Response IsNot Nothing Then
                Using stream As IO.Stream = ex.Response.GetResponseStream()
                    If stream IsNot Nothing Then
                        Using reader As New IO.StreamReader(stream)
                            detail = reader.ReadToEnd()
                        End Using
                    End If
                End Using
            End If

            ' The original WebException is kept as InnerException.
            Throw New Exception("OAuth token request failed. " & detail, ex)
        End Try

    End Function
    ''' <summary>
    ''' Parses the token endpoint's JSON and writes the access token, refresh token and expiry into
    ''' settings. A missing access_token throws, leaving settings as they were.
    ''' </summary>
    Private Shared Sub ApplyOAuthTokenResponse(
    ByVal settings As OAuthConnectionSettings,
    ByVal responseText As String)

        If String.IsNullOrWhiteSpace(responseText) Then
            Throw New Exception("OAuth token response was empty.")
        End If

        ' A response that is not a JSON object makes Parse throw, and the error reaches the
        ' caller.
        Dim j As Newtonsoft.Json.Linq.JObject =
            Newtonsoft.Json.Linq.JObject.Parse(responseText)

        Dim accessToken As String = String.Empty

        If j("access_token") IsNot Nothing Then
            accessToken = j("access_token").ToString()
        End If

        If String.IsNullOrWhiteSpace(accessToken) Then
            Throw New Exception("OAuth response did not include an access_token.")
        End If

        settings.AccessToken = accessToken

        ' A response without refresh_token, or with a blank one, leaves the stored token in place
        ' so the next refresh can still use it.
        If j("refresh_token") IsNot Nothing Then
            Dim newRefreshToken As String = j("refresh_token").ToString()

            If Not String.IsNullOrWhiteSpace(newRefreshToken) Then
                settings.RefreshToken = newRefreshToken
            End If
        End If

        ' The expiry defaults to 3600 seconds. Integer.TryParse sets expiresIn to 0 when parsing
        ' fails, so a value like abc also ends up at 3600 through the check below.
        Dim expiresIn As Integer = 3600

        If j("expires_in") IsNot Nothing Then
            Integer.TryParse(j("expires_in").ToString(), expiresIn)
        End If

        If expiresIn <= 0 Then
            expiresIn = 3600
        End If

        ' Subtracts five minutes so the token is renewed before the server's expiry, with a floor
        ' of 60 seconds. expires_in 3600 gives 3300 seconds, while expires_in 200 gives Max(60,
        ' −100) = 60.
        settings.AccessTokenExpiresUtc = Date.UtcNow.AddSeconds(System.Math.Max(60, expiresIn - 300))

    End Sub

    ''' <summary>
    ''' Joins key=value pairs with &amp;, percent-encoding both sides with Uri.EscapeDataString so
    ''' that a space becomes %20. Entries whose value is Nothing are left out. For example,
    ''' grant_type refresh_token and client_id "a b" give
    ''' grant_type=refresh_token&amp;client_id=a%20b.
    ''' </summary>
    Private Shared Function BuildFormUrlEncodedBody(ByVal values As Dictionary(Of String, String)) As String

        Dim parts As New List(Of String)()

        For Each kvp As KeyValuePair(Of String, String) In values
            If kvp.Value Is Nothing Then
                Continue For
            End If

            parts.Add(
            Uri.EscapeDataString(kvp.Key) &
            "=" &
            Uri.EscapeDataString(kvp.Value))
        Next

        Return String.Join("&", parts.ToArray())

    End Function
    ''' <summary>
    ''' Takes 32 random bytes from the cryptographic generator and Base64url-encodes them. 32 bytes
    ''' make 44 Base64 characters with one = pad, which is trimmed to leave 43.
    ''' </summary>
    Private Shared Function CreatePkceCodeVerifier() As String

        Dim randomBytes As Byte() = New Byte(31) {}

        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(randomBytes)
        End Using

        Return Base64UrlEncode(randomBytes)

    End Function

    ''' <summary>
    ''' Builds the S256 challenge as the SHA-256 hash of the verifier's ASCII bytes,
    ''' Base64url-encoded. The verifier contains only Base64url characters, so ASCII encodes it
    ''' exactly, and the 32-byte hash also encodes to 43 characters.
    ''' </summary>
    Private Shared Function CreatePkceCodeChallenge(ByVal codeVerifier As String) As String

        Using hasher As SHA256 = SHA256.Create()
            Dim verifierBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(codeVerifier)
            Dim hashBytes As Byte() = hasher.ComputeHash(verifierBytes)
            Return Base64UrlEncode(hashBytes)
        End Using

    End Function

    ''' <summary>
    ''' Converts standard Base64 to the URL-safe form: padding is removed, + becomes - and / becomes
    ''' _, so the result can go into a query string without escaping.
    ''' </summary>
    Private Shared Function Base64UrlEncode(ByVal bytes As Byte()) As String

        Return Convert.ToBase64String(bytes).
            TrimEnd("="c).
            Replace("+"c, "-"c).
            Replace("/"c, "_"c)

    End Function
    ''' <summary>
    ''' Finds key in a URL or bare query string, ignoring case, and returns its decoded value. It
    ''' returns an empty string when the key is absent or either argument is blank. For example,
    ''' …?code=a%2Fb&amp;state=x#top with key code gives a/b.
    ''' </summary>
    Private Shared Function GetQueryValue(ByVal url As String, ByVal key As String) As String

        If String.IsNullOrWhiteSpace(url) OrElse String.IsNullOrWhiteSpace(key) Then
            Return String.Empty
        End If

        ' Everything up to the first ? is dropped. Input without ? is treated as a query string
        ' already, which is what lets a pasted code=… work.
        Dim q As Integer = url.IndexOf("?"c)

        If q >= 0 Then
            url = url.Substring(q + 1)
        End If

        ' The fragment is removed so that it does not attach to the last value.
        Dim hash As Integer = url.IndexOf("#"c)

        If hash >= 0 Then
            url = url.Substring(0, hash)
        End If

        Dim parts As String() = url.Split("&"c)

        For Each part As String In parts
            ' Empty pieces, such as those from && or a trailing &, are skipped.
            If String.IsNullOrWhiteSpace(part) Then
                Continue For
            End If

            Dim equalPosition As Integer = part.IndexOf("="c)

            Dim k As String
            Dim v As String

            ' A part without = counts as a key with an empty value.
            If equalPosition >= 0 Then
                k = part.Substring(0, equalPosition)
                v = part.Substring(equalPosition + 1)
            Else
                k = part
                v = String.Empty
            End If

            ' + is turned into a space before decoding, following form encoding. The first
            ' matching key wins.
            k = Uri.UnescapeDataString(k.Replace("+", " "))

            If String.Equals(k, key, StringComparison.OrdinalIgnoreCase) Then
                Return Uri.UnescapeDataString(v.Replace("+", " "))
            End If
        Next

        Return String.Empty

    End Function

    ''' <summary>
    ''' Builds the path of the settings file: the common application data folder, a fixed chain of
    ''' folders, a subfolder per ACT database, then the provider name with the .oauth extension. The
    ''' folder is created when missing.
    ''' </summary>
    Private Shared Function GetOAuthSettingsFileName(
    ByVal HostFramework As ActFramework,
    ByVal providerName As String) As String

        ' Used when no framework is passed, no one is logged on, or reading the database name
        ' throws. All these cases share one folder.
        Dim databaseName As String = "_Startup"

        Try
            If Not HostFramework Is Nothing AndAlso HostFramework.IsLoggedOn Then
                databaseName = HostFramework.CurrentDatabase
            End If
        Catch
            databaseName = "_Startup"
        End Try

        ' Each database gets its own folder, so the same provider can hold different connections
        ' per database.
        Dim folder As String =
        Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
            "Gallanex",
            "Impact AI Studio",
            "OAuth",
            MakeSafeFileName(databaseName))

        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If

        Return Path.Combine(folder, MakeSafeFileName(providerName) & ".oauth")

    End Function

    ''' <summary>
    ''' Replaces each character that is invalid in a file name with _, so Sales/East becomes
    ''' Sales_East. Blank input becomes Value.
    ''' </summary>
    Private Shared Function MakeSafeFileName(ByVal value As String) As String

        If String.IsNullOrWhiteSpace(value) Then
            value = "Value"
        End If

        For Each c As Char In Path.GetInvalidFileNameChars()
            value = value.Replace(c, "_"c)
        Next

        Return value

    End Function

    ''' <summary>
    ''' Serializes settings to JSON, encrypts it with DPAPI in CurrentUser scope, and overwrites the
    ''' provider's file. Only the same Windows user can decrypt it later, even though the folder is
    ''' shared by all users of the machine.
    ''' </summary>
    Private Shared Sub SaveOAuthConnectionSettings(
    ByVal HostFramework As ActFramework,
    ByVal settings As OAuthConnectionSettings)

        If settings Is Nothing Then
            Throw New ArgumentNullException(NameOf(settings))
        End If

        Dim json As String = JsonConvert.SerializeObject(settings)
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(json)

        Dim protectedBytes As Byte() =
        ProtectedData.Protect(bytes, Nothing, DataProtectionScope.CurrentUser)

        ' The file name comes from settings.ProviderName, so the settings object must carry the
        ' provider name it was loaded for.
        File.WriteAllBytes(
        GetOAuthSettingsFileName(HostFramework, settings.ProviderName),
        protectedBytes)

    End Sub

    ''' <summary>
    ''' Returns Nothing when no file exists, which sends the caller to the setup form. A file
    ''' written by another Windows user fails in Unprotect and throws.
    ''' </summary>
    Private Shared Function LoadOAuthConnectionSettings(
    ByVal HostFramework As ActFramework,
    ByVal providerName As String) As OAuthConnectionSettings

        Dim fileName As String =
        GetOAuthSettingsFileName(HostFramework, providerName)

        If Not File.Exists(fileName) Then
            Return Nothing
        End If

        Dim protectedBytes As Byte() = File.ReadAllBytes(fileName)

        Dim bytes As Byte() =
        ProtectedData.Unprotect(protectedBytes, Nothing, DataProtectionScope.CurrentUser)

        Dim json As String =
        System.Text.Encoding.UTF8.GetString(bytes)

        ' Properties missing from the JSON keep their defaults, and an absent
        ' AccessTokenExpiresUtc means an expired token.
        Return JsonConvert.DeserializeObject(Of OAuthConnectionSettings)(json)

    End Function
    ''' <summary>
    ''' Delegates to ACTAPPFunctions.OpenImpactDesigner for the given table and returns its result.
    ''' Exceptions are rethrown to the script.
    ''' </summary>
    Public Shared Function OpenDesigner(
    ByVal HostApplication As ActApplication,
    ByVal ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName) As Boolean

        Try
            Return ACTAPPFunctions.OpenImpactDesigner(HostApplication, ACTTableName)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Looks up a control on form first by control name, then by the ACT field it is bound to.
    ''' Returns Nothing when neither matches.
    ''' </summary>
    Public Shared Function FindControl(ByVal form As Form, ByVal name As String) As Control

        Try
            FindControl = Nothing

            FindControl = ACTAPPFunctions.FindControlByName(name, form)
            If FindControl Is Nothing Then
                FindControl = ACTAPPFunctions.FindControlByActField(name, form)
            End If

            Return FindControl
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Uses the same two-step lookup as the form overload, searching the host's current view.
    ''' </summary>
    Public Shared Function FindControl(ByVal HostApplication As ActApplication, ByVal name As String) As Control

        Try
            FindControl = Nothing

            FindControl = ACTAPPFunctions.FindControlByName(name, HostApplication.CurrentView)
            If FindControl Is Nothing Then
                FindControl = ACTAPPFunctions.FindControlByActField(name, HostApplication.CurrentView)
            End If

            Return FindControl
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Schedules an activity of type atype, using Call when that type is unknown. The edit style
    ''' configured for the type chooses the path: Standard uses the host's own scheduling dialog,
    ''' and any other style builds a template and opens the extended editor. Returns whether the
    ''' user confirmed.
    ''' </summary>
    Public Shared Function ScheduleActivity(ByVal HostApplication As ActApplication,
                                          ByVal atype As String,
                                          ByVal details As String,
                                          ByVal starttime As Date,
                                          ByVal endtime As Date) As Boolean

        Try
            ' GetActivityType returns Nothing for an unknown name, which triggers the Call
            ' fallback.
            Dim t As ActivityType = HostApplication.ActFramework.Activities.GetActivityType(atype)
            If t Is Nothing Then
                t = HostApplication.ActFramework.Activities.GetActivityType("Call")
            End If

            ' The workgroup path and database name select which preference set is read. When no
            ' one is logged on, the _Startup set with an empty path is used.
            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            Dim PreferencesImpact As Preferences_Impact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName
            ' Loads the per-database activity-type rules from the calendar-types XML named in the
            ' preferences. GetEditStyle reads this type's style from these rules.
            Dim actRules As GridEx.Rules = Classes.Activities.LoadActivityTypesFromXML(HostApplication.ActFramework, PreferencesImpact.xmlFileNameCalendarTypesEditForm, False)

            Dim bTaskDetailsSet As Boolean = False
            'Logic to determine if activity details should show     
            Dim editmode As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(actRules, atype)
            ' On a mobile computer the extended style is forced, so the Standard path below is
            ' never taken there.
            If Computer.isMobile = True Then
                editmode = Gallanex.Common.Classes.Activities.EditStyle.ExtendedOld
            End If
            If editmode <> Classes.Activities.EditStyle.Standard Then
                'Extended mode takes precedence over moving it to the task list
                bTaskDetailsSet = True
            Else
                ' Returns True only for OK; any other result, such as Cancel, returns False.
                Dim dr As DialogResult = HostApplication.UIActivityManager.ScheduleNewActivity(t, starttime, endtime, details)
                If dr = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            End If

            Dim cActivity As Activity = Nothing
            Dim cTemplate As ActivityTemplate = Nothing
            ' From here the style is not Standard: a template is prepared with the alarm off and
            ' with the given times and details, then linked to the current records.
            cTemplate = HostApplication.ActFramework.Activities.CreateActivity(t)
            cTemplate.IsAlarmed = False
            cTemplate.StartTime = starttime
            cTemplate.EndTime = endtime
            cTemplate.Details = details
            Classes.Activities.SetContactsandAssociations(HostApplication, HostApplication.ActFramework, cTemplate)
            ' NewEntity mode means the template has not yet been saved. The extended editor's
            ' Boolean result becomes this method's result.
            If Classes.Activities.EditActivityExtened(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityDataMode.NewEntity, cTemplate, True, Nothing, Nothing, editmode) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Schedules an activity that starts now, lasts 15 minutes and has empty details.
    ''' </summary>
    Public Shared Function ScheduleActivity(ByVal HostApplication As ActApplication, ByVal type As String) As Boolean

        Try

            Dim starttime As Date = Date.Now
            Dim endtime As Date = Date.Now.AddMinutes(15)

            Return ScheduleActivity(HostApplication, type, "", starttime, endtime)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function ScheduleActivity(ByVal HostApplication As ActApplication, ByVal type As String, ByVal details As String) As Boolean

        Try

            Dim starttime As Date = Date.Now
            Dim endtime As Date = Date.Now.AddMinutes(15)

            Return ScheduleActivity(HostApplication, type, details, starttime, endtime)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' With open True the call goes through the scheduling dialog path. With open False it creates
    ''' a 15-minute activity from now without details, through the CreateActivity overload with edit
    ''' False.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal type As String, ByVal open As Boolean) As Boolean

        Try

            If open = True Then
                Return ScheduleActivity(HostApplication, type)
            Else
                Return CreateActivity(HostApplication, type, Nothing, Date.Now, 15, open)
            End If
            Exit Function

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates a 15-minute activity starting now for the current contact, passing edit False.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal type As String) As Boolean

        Try
            Return CreateActivity(HostApplication, type, Nothing, Date.Now, 15, False)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal type As String, ByVal regarding As String) As Boolean
        Try
            Return CreateActivity(HostApplication, type, regarding, Date.Now, 15, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the end time, resolves the type with Call as fallback, reads the edit style, and
    ''' hands everything to Classes.Activities.NewActivity for the current contact. Returns True
    ''' whenever no exception occurs.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal type As String, ByVal regarding As String, ByVal startDate As DateTime, ByVal length As Integer, ByVal Location As String, ByVal Priority As String, ByVal Alarmed As Boolean, ByVal AlarmLeadMinutes As Integer, ByVal edit As Boolean) As Boolean

        Try
            ' A Nothing or empty regarding becomes an empty string, because VB's = compares
            ' Nothing like an empty string.
            If regarding = Nothing Then regarding = ""

            ' #12:00:00 AM# equals the default Date value, which an omitted date carries. It is
            ' replaced by today's date at midnight.
            If startDate = #12:00:00 AM# Then
                startDate = Now.Date
            Else
                If IsDate(startDate) = True Then
                    startDate = CDate(startDate)
                End If
            End If

            ' length is in minutes, so a start of 9:00 with length 15 ends at 9:15.
            Dim endDate As DateTime = startDate.AddMinutes(length)
            Dim CActivityType As ActivityType = HostApplication.ActFramework.Activities.GetActivityType(type)
            If CActivityType Is Nothing Then
                CActivityType = HostApplication.ActFramework.Activities.GetActivityType("Call")
            End If

            ' Only the current contact from the application state is linked.
            Dim cContactList As ContactList = HostApplication.ActFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
            Dim chosenColor As Color = Color.White

            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            ' Same preference and rules lookup as ScheduleActivity, used here only to get the edit
            ' style passed to NewActivity.
            Dim PreferencesImpact As Preferences_Impact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName
            Dim actRules As GridEx.Rules = Classes.Activities.LoadActivityTypesFromXML(HostApplication.ActFramework, PreferencesImpact.xmlFileNameCalendarTypesEditForm, False)
            Dim editmode As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(actRules, CActivityType.Name)
            ' edit is passed through, so NewActivity decides whether the activity is shown for
            ' editing.
            Call Classes.Activities.NewActivity(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityDataMode.NewEntity, CActivityType, startDate, endDate, Nothing, cContactList, regarding, Location, Priority, chosenColor, Alarmed, AlarmLeadMinutes, editmode, Nothing, Nothing, edit)
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same as the full overload, but with no location or priority, no alarm, and a white colour.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal type As String, ByVal regarding As String, ByVal startDate As DateTime, ByVal length As Integer, ByVal edit As Boolean) As Boolean

        Try
            If regarding = Nothing Then regarding = ""

            If startDate = #12:00:00 AM# Then
                startDate = Now.Date
            Else
                If IsDate(startDate) = True Then
                    startDate = CDate(startDate)
                End If
            End If

            Dim endDate As DateTime = startDate.AddMinutes(length)
            Dim CActivityType As ActivityType = HostApplication.ActFramework.Activities.GetActivityType(type)
            If CActivityType Is Nothing Then
                CActivityType = HostApplication.ActFramework.Activities.GetActivityType("Call")
            End If

            Dim cContactList As ContactList = HostApplication.ActFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
            Dim location As String = String.Empty
            Dim priority As String = String.Empty
            Dim chosenColor As Color = Color.White
            Dim alarmed As Boolean = False
            Dim alarmLeadMinutes As Integer = 0

            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            Dim PreferencesImpact As Preferences_Impact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName
            Dim actRules As GridEx.Rules = Classes.Activities.LoadActivityTypesFromXML(HostApplication.ActFramework, PreferencesImpact.xmlFileNameCalendarTypesEditForm, False)
            Dim editmode As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(actRules, CActivityType.Name)
            Call Classes.Activities.NewActivity(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityDataMode.NewEntity, CActivityType, startDate, endDate, Nothing, cContactList, regarding, location, priority, chosenColor, alarmed, alarmLeadMinutes, editmode, Nothing, Nothing, edit)
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Opens the host's new-company UI. No value is assigned to the result, so callers receive 0.
    ''' </summary>
    Public Shared Function CreateCompany(ByVal HostApplication As ActApplication) As Integer

        Try
            HostApplication.UICompanyManager.CreateCompany()
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Shows a company picker preset to the current contact's company and, on OK, links the chosen
    ''' company according to the current view. The company, group and task views make no change.
    ''' </summary>
    Public Shared Function AttachCompany(ByVal HostApplication As ActApplication, ByVal CompanyName As String) As Integer

        Dim cCompanyPickerDialog As CompanyLinkDialog
        Dim result As DialogResult
        Dim sCaption As String

        Try
            cCompanyPickerDialog = New CompanyLinkDialog(HostApplication.ActFramework)
            ' GetCompanyByGuid is given the contact's CompanyID, so the picker opens on the
            ' company the contact is already linked to.
            Dim SelCompany As Company = Classes.Companies.GetCompanyByGuid(HostApplication.ActFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
            cCompanyPickerDialog.SelectedCompany = SelCompany
            result = cCompanyPickerDialog.ShowDialog
            If result = DialogResult.OK Then
                sCaption = HostApplication.CurrentViewName
                ' Matched against the view interface name. Any view not listed does nothing after
                ' the picker closes.
                Select Case (sCaption)
                    Case "Act.UI.IContactListView"
                        HostApplication.ApplicationState.CurrentContact.SetCompanyLink(cCompanyPickerDialog.SelectedCompany)
                        ' Update saves the new link for the contact views.
                        HostApplication.ApplicationState.CurrentContact.Update()
                    Case "Act.UI.IContactDetailView"
                        HostApplication.ApplicationState.CurrentContact.SetCompanyLink(cCompanyPickerDialog.SelectedCompany)
                        HostApplication.ApplicationState.CurrentContact.Update()
                    Case "Act.UI.ICompanyListView"
                        'don't need to add anything
                    Case "Act.UI.IGroupListView"
                        'Can attach groups but you can directly import right now since its only a membership flag
                    Case "Act.UI.IOpportunityView"
                        ' Adds the company to the current opportunity's companies; the second
                        ' argument, Nothing, removes none.
                        HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(New Guid() {cCompanyPickerDialog.SelectedCompany.ID}, Nothing)
                    Case "Act.UI.ITaskView"
                        'Cannot attach company
                    Case Else

                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Opens the host's new-contact UI and returns whatever contact the application state holds as
    ''' current afterwards.
    ''' </summary>
    Public Shared Function CreateContact(ByVal HostApplication As ActApplication) As Act.Framework.Contacts.Contact

        Try
            HostApplication.UIContactManager.CreateContact()
            Return HostApplication.ApplicationState.CurrentContact
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function DuplicateContact(ByVal HostApplication As ActApplication) As Integer

        Try
            ' Passes the current contact as both source and target of the host's duplicate
            ' command.
            HostApplication.UIContactManager.DuplicateContact(HostApplication.ApplicationState.CurrentContact, HostApplication.ApplicationState.CurrentContact)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Shows a contact picker and, on OK, attaches the chosen contacts to the current company,
    ''' group or opportunity depending on the view. The contact list and task views do nothing.
    ''' </summary>
    Public Shared Function AttachContact(ByVal HostApplication As ActApplication) As Integer

        Dim cContactPickerDialog As ContactPickerDialog
        Dim result As DialogResult
        Dim sCaption As String

        Try
            cContactPickerDialog = New ContactPickerDialog(HostApplication)
            result = cContactPickerDialog.ShowDialog
            If result = DialogResult.OK Then
                sCaption = HostApplication.CurrentViewName
                Select Case (sCaption)
                    Case "Act.UI.IContactListView"

                    Case "Act.UI.ICompanyListView"
                        ' Appends the picked contacts as static members of the current company.
                        HostApplication.ApplicationState.CurrentCompany.AppendStaticContacts(cContactPickerDialog.SelectedContacts)
                    Case "Act.UI.IGroupListView"
                        HostApplication.ApplicationState.CurrentGroup.AppendStaticContacts(cContactPickerDialog.SelectedContacts)
                    Case "Act.UI.IOpportunityView"
                        ' Contacts are added one ID at a time, and the second argument, Nothing,
                        ' removes none.
                        For Each item As Act.Framework.Contacts.Contact In cContactPickerDialog.SelectedContacts
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateContacts(New Guid() {item.ID}, Nothing)
                        Next
                    Case "Act.UI.ITaskView"
                        'Cannot attach contact
                    Case Else

                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function CreateGroup(ByVal HostApplication As ActApplication) As Integer

        Try
            HostApplication.UIGroupManager.CreateGroup()
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function DuplicateGroup(ByVal HostApplication As ActApplication) As Integer

        Try
            HostApplication.UIGroupManager.DuplicateGroup(HostApplication.ApplicationState.CurrentGroup)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Tells whether the current contact belongs to a group, company or opportunity whose name
    ''' equals val exactly. entityType is upper-cased first, so group and Group both work, and any
    ''' other type returns False.
    ''' </summary>
    Public Shared Function IsMember(ByVal HostApplication As ActApplication, ByVal entityType As String, ByVal val As String) As Boolean

        Dim v As Boolean = False

        Try
            entityType = entityType.ToUpper
            If entityType = "GROUP" Then
                v = False
                Dim cGroups As GroupList = Nothing
                ' Uses the current contact's dynamic group membership.
                cGroups = HostApplication.ActFramework.Groups.GetContactDynamicGroupMembership(HostApplication.ApplicationState.CurrentContact, Nothing)
                For Each item As Group In cGroups
                    ' Names compare case-sensitively, and the loop runs to the end even after a
                    ' match.
                    If item.Name = val Then
                        v = True
                    End If
                Next
                Return v
            ElseIf entityType = "COMPANY" Then
                v = False
                Dim cCompanies As CompanyList = Nothing
                ' The companies are those that list the contact as a static member.
                cCompanies = HostApplication.ActFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                For Each item As Company In cCompanies
                    If item.Name = val Then
                        v = True
                    End If
                Next
                Return v
            ElseIf entityType = "OPPORTUNITY" Then
                v = False
                Dim cOpportunities As OpportunityList = Nothing
                ' The opportunities come from the current contact itself.
                cOpportunities = HostApplication.ApplicationState.CurrentContact.GetOpportunities(Nothing, Nothing)
                For Each item As Opportunity In cOpportunities
                    If item.Name = val Then
                        v = True
                    End If
                Next
                Return v
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Despite its name, shows the company picker and links the chosen company, like AttachCompany:
    ''' contact list view sets the contact's link, opportunity view adds it to the current
    ''' opportunity, other views do nothing.
    ''' </summary>
    Public Shared Function AttachGroup(ByVal HostApplication As ActApplication) As Integer

        Dim cCompanyPickerDialog As CompanyLinkDialog
        Dim result As DialogResult
        Dim sCaption As String

        Try
            cCompanyPickerDialog = New CompanyLinkDialog(HostApplication.ActFramework)
            Dim SelCompany As Company = Classes.Companies.GetCompanyByGuid(HostApplication.ActFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
            cCompanyPickerDialog.SelectedCompany = SelCompany
            result = cCompanyPickerDialog.ShowDialog
            If result = DialogResult.OK Then
                sCaption = HostApplication.CurrentViewName
                Select Case (sCaption)
                    Case "Act.UI.IContactListView"
                        HostApplication.ApplicationState.CurrentContact.SetCompanyLink(cCompanyPickerDialog.SelectedCompany)
                    Case "Act.UI.ICompanyListView"
                        'Can attach company but you cannot import right now in the list view
                    Case "Act.UI.IGroupListView"
                        'Can attach groups but you can directly import right now since its only a membership flag
                    Case "Act.UI.IOpportunityView"
                        HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(New Guid() {cCompanyPickerDialog.SelectedCompany.ID}, Nothing)
                    Case "Act.UI.ITaskView"
                        'Cannot attach company
                    Case Else

                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates an open opportunity named OppName in the stage given as Process:Stage, with a close
    ''' date 60 days from today, links the contact and saves it. Names compare case-insensitively,
    ''' and an unmatched process or stage leaves the first stage of the first process.
    ''' </summary>
    Public Shared Function CreateOpportunity(ByVal HostFramework As ActFramework, ByVal OppName As String, ByVal OppStage As String, ByVal contact As Act.Framework.Contacts.Contact) As Opportunity

        Try
            Dim opp As Opportunity = Nothing
            Dim oppstageSaved As Stage = HostFramework.StageManager.Processes(0).Stages(0) 'Default to the first
            ' OppStage must contain a colon: sales:qualify gives process SALES and stage QUALIFY,
            ' while a value without a colon makes parts(1) out of range and the call throws.
            Dim parts() As String = Split(OppStage, ":")
            Dim procDefault As String = parts(0).ToUpper
            Dim STageDefault As String = parts(1).ToUpper
            ' Exit For leaves only the stage loop, so if two processes share a name the later
            ' match wins.
            For Each oc As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                If oc.Name.ToUpper = procDefault Then
                    For Each os As Stage In oc.Stages
                        If os.Name.ToUpper = STageDefault Then
                            oppstageSaved = os
                            Exit For
                        End If
                    Next
                End If
            Next

            opp = HostFramework.Opportunities.CreateOpportunity(OppName, OpportunityStatus.Open, oppstageSaved, Now.Date.AddDays(60), False)

            ' contact must not be Nothing; its ID is linked before the single Update saves the
            ' opportunity.
            opp.UpdateContacts(New Guid() {contact.ID}, Nothing)
            opp.Update()

            Return opp
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Uses the same stage resolution as the framework overload, but links the new opportunity to
    ''' the record in the current view and makes it the current opportunity.
    ''' </summary>
    Public Shared Function CreateOpportunity(ByVal HostApplication As ActApplication, ByVal OppName As String, ByVal OppStage As String) As Opportunity

        Try
            Dim opp As Opportunity = Nothing
            Dim oppstageSaved As Stage = HostApplication.ActFramework.StageManager.Processes(0).Stages(0) 'Default to the first
            Dim parts() As String = Split(OppStage, ":")
            Dim procDefault As String = parts(0).ToUpper
            Dim STageDefault As String = parts(1).ToUpper
            For Each oc As Act.Framework.Opportunities.Process In HostApplication.ActFramework.StageManager.Processes
                If oc.Name.ToUpper = procDefault Then
                    For Each os As Stage In oc.Stages
                        If os.Name.ToUpper = STageDefault Then
                            oppstageSaved = os
                            Exit For
                        End If
                    Next
                End If
            Next

            opp = HostApplication.ActFramework.Opportunities.CreateOpportunity(OppName, OpportunityStatus.Open, oppstageSaved, Now.Date.AddDays(60), False)
            Try
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        opp.UpdateContacts(New Guid() {HostApplication.ApplicationState.CurrentContact.ID}, Nothing)
                        ' A CompanyID equal to Nothing is Guid.Empty, meaning the contact has no
                        ' linked company, so only a real link is copied.
                        If Not HostApplication.ApplicationState.CurrentContact.CompanyID = Nothing Then
                            opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID}, Nothing)
                        End If
                        opp.Update()
                    Case "Act.UI.IContactListView"
                        opp.UpdateContacts(New Guid() {HostApplication.ApplicationState.CurrentContact.ID}, Nothing)
                        If Not HostApplication.ApplicationState.CurrentContact.CompanyID = Nothing Then
                            opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID}, Nothing)
                        End If
                        opp.Update()
                    Case "Act.UI.ICompanyDetailView"
                        ' Company and group views link only the current company or group; no
                        ' contacts are added.
                        opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentCompany.ID}, Nothing)
                        opp.Update()
                    Case "Act.UI.ICompanyListView"
                        opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentCompany.ID}, Nothing)
                        opp.Update()
                    Case "Act.UI.IGroupDetailView"
                        opp.UpdateGroups(New Guid() {HostApplication.ApplicationState.CurrentGroup.ID}, Nothing)
                        opp.Update()
                    Case "Act.UI.IGroupListView"
                        opp.UpdateGroups(New Guid() {HostApplication.ApplicationState.CurrentGroup.ID}, Nothing)
                        opp.Update()
                    Case Else
                End Select
            Catch ex As Exception
                Throw ex
            End Try
            ' Making it current lets AddOpportunityProduct and the other current-opportunity
            ' helpers act on it next.
            HostApplication.ApplicationState.CurrentOpportunity = opp

            Return opp
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Opens the host's new-opportunity UI with an empty name.
    ''' </summary>
    Public Shared Function CreateOpportunity(ByVal HostApplication As ActApplication) As Boolean

        Try
            HostApplication.UIOpportunityManager.NewOpportunity("")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function ShowOpportunity(ByVal HostApplication As ActApplication, ByVal cOpp As Opportunity) As Boolean

        Try
            ' Opens the given opportunity in the host UI.
            HostApplication.UIOpportunityManager.ShowOpportunity(cOpp)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function ShowOpportunity(ByVal HostApplication As ActApplication) As Boolean

        Try
            HostApplication.UIOpportunityManager.ShowDetailView()
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function DuplicateOpportunity(ByVal HostApplication As ActApplication) As Boolean

        Try
            ' Duplicates the current opportunity through the host's command.
            HostApplication.UIOpportunityManager.DuplicateOpportunity(HostApplication.ApplicationState.CurrentOpportunity)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Adds a product with quantity 1 and zero cost, price and discount to the current opportunity,
    ''' without opening an editor.
    ''' </summary>
    Public Shared Function AddOpportunityProduct(ByVal HostApplication As ActApplication, ByVal ProductName As String) As Boolean

        Try
            AddOpportunityProduct(HostApplication, ProductName, 1, 0, 0, 0, False)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function AddOpportunityProduct(ByVal HostApplication As ActApplication, ByVal ProductName As String, ByVal edit As Boolean) As Boolean

        Try
            AddOpportunityProduct(HostApplication, ProductName, 1, 0, 0, 0, edit)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates a product with the given values on the passed opportunity and saves it. With edit
    ''' True the product is already saved when the editor opens, and True is returned whatever the
    ''' editor's result. A Nothing opportunity returns False.
    ''' </summary>
    Public Shared Function AddOpportunityProduct(ByVal HostApplication As ActApplication, ByVal opportunity As Opportunity, ByVal name As String, ByVal quantity As Integer, ByVal cost As Integer, ByVal price As Integer, ByVal discount As Integer, ByVal edit As Boolean) As Boolean

        Try
            If opportunity Is Nothing Then
                Return False
            End If

            ' The product is created by the framework's opportunity-product manager and is not
            ' stored until Update.
            Dim item As OpportunityProduct = HostApplication.ActFramework.Products.OpportunityProductManager.CreateCustomEntity()
            item.Name = name
            item.Quantity = quantity
            item.Cost = cost
            item.Price = price
            item.Discount = discount
            ' The product is linked by wrapping the single opportunity in a list.
            item.SetOpportunities(HostApplication.ActFramework.Opportunities.GetOpportunityAsOpportunityList(opportunity))
            item.Update()
            If edit = True Then
                If EditOpportunityProduct(HostApplication, opportunity, item) Then
                    Return True
                End If
            Else
                Return True
            End If
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same as the opportunity overload, but targets the current opportunity. Shows a message and
    ''' returns False when none is selected.
    ''' </summary>
    Public Shared Function AddOpportunityProduct(ByVal HostApplication As ActApplication,
                                             ByVal name As String,
                                             ByVal quantity As Integer,
                                             ByVal cost As Integer,
                                             ByVal price As Integer,
                                             ByVal discount As Integer,
                                             ByVal edit As Boolean) As Boolean

        Try
            Dim item As OpportunityProduct
            If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                MessageBox.Show("No opportunity selected at this time.", "Script")
                Return False
            End If
            item = HostApplication.ActFramework.Products.OpportunityProductManager.CreateCustomEntity()
            item.Name = name
            item.Quantity = quantity
            item.Cost = cost
            item.Price = price
            item.Discount = discount
            item.SetOpportunities(HostApplication.ActFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
            item.Update()
            If edit = True Then
                If EditOpportunityProduct(HostApplication, HostApplication.ApplicationState.CurrentOpportunity, item) Then
                    Return True
                End If
            Else
                Return True
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Opens the product editor for one opportunity product over a binding source of the current
    ''' opportunity's products. Returns True for OK or Yes and False for Cancel; a Nothing product
    ''' or any other result returns the default False.
    ''' </summary>
    Private Shared Function EditOpportunityProduct(ByVal HostApplication As ActApplication, ByVal cOpportunity As Opportunity, ByVal cOpportunityProduct As OpportunityProduct) As Boolean

        Dim dr As DialogResult
        Dim BindingSource As BindingSource
        Dim layoutFileNameOpportunities As String = String.Empty
        Dim PreferencesView As Preferences_View
        Dim PreferencesImpact As Preferences_Impact
        Dim CurrentDatabase As String = String.Empty
        Dim CurrentDatabaseName As String = "_Startup"

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If cOpportunityProduct Is Nothing Then

            Else
                ' These reads assume a logged-on framework, unlike the other helpers, which check
                ' IsLoggedOn first.
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
                PreferencesView = New Preferences_View(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.Product_ServiceList\", CurrentDatabase, CurrentDatabaseName, "Product_Service", False, String.Empty)
                PreferencesView.CurrentDatabaseName = CurrentDatabaseName
                PreferencesImpact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
                ' The layout file name comes from the view preferences, with Products.dly when the
                ' preference is empty, and is resolved in the shared preference folder.
                layoutFileNameOpportunities = PreferencesView.GetValue("Current.Product.LayoutFile")
                If layoutFileNameOpportunities = String.Empty Then
                    layoutFileNameOpportunities = "Products.dly"
                End If
                BindingSource = New BindingSource
                ' The binding source lists the products of ApplicationState.CurrentOpportunity.
                BindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing)
                Dim subItemEdit As frmSubEntityItemEditGallanexProducts = Nothing
                subItemEdit = New frmSubEntityItemEditGallanexProducts(HostApplication, HostApplication.ActFramework, ACTTableName.Products, GallanexEnumorators.EntityViewMode.EditRecord, GallanexEnumorators.EntityTabMode.OpportunitiesView, HostApplication.ActFramework.Products.OpportunityProductManager, BindingSource, cOpportunityProduct, HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, Nothing, PreferencesView, PreferencesImpact, PreferencesView.PreferenceFolderShared & layoutFileNameOpportunities)
                Dim timestamp As DateTime = cOpportunityProduct.LastModified
                dr = Classes.Products.OpportunityProductEdit(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityViewMode.EditRecord, GallanexEnumorators.EntityTabMode.OpportunitiesView, cOpportunityProduct, HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing, GallanexEnumorators.EntityTabMode.OpportunitiesView, HostApplication.ActFramework.Products.OpportunityProductManager, BindingSource, Nothing, PreferencesView, PreferencesImpact, True, PreferencesView.PreferenceFolderShared & layoutFileNameOpportunities, subItemEdit)

                If dr = System.Windows.Forms.DialogResult.OK Or dr = System.Windows.Forms.DialogResult.Yes Then
                    Return True
                ElseIf dr = System.Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick the opportunity's contacts, then replaces the existing set with the
    ''' picked one, saves, makes the opportunity current and refreshes the view. A Nothing result
    ''' from the picker changes nothing and returns False.
    ''' </summary>
    Public Shared Function AttachOpportunityContacts(ByVal HostApplication As ActApplication, ByVal cOpportunity As Opportunity) As Boolean

        Dim ContactList As ContactList

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If cOpportunity Is Nothing Then

            Else
                ContactList = Nothing
                ' The picker is seeded with the opportunity's current contacts.
                ContactList = Classes.Contacts.GetContactsfromPicker(HostApplication, HostApplication.ActFramework, cOpportunity.GetContacts(Nothing))
                If Not (ContactList Is Nothing) Then
                    ' An empty pick removes every contact. Otherwise all current contacts are
                    ' removed and the picked ones added, so the result is exactly the picked set.
                    If ContactList.Count = 0 Then
                        For Each item As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                            cOpportunity.UpdateContacts(Nothing, New Guid() {item.ID})
                        Next
                    Else
                        For Each item As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                            cOpportunity.UpdateContacts(Nothing, New Guid() {item.ID})
                        Next
                        For Each item As Act.Framework.Contacts.Contact In ContactList
                            cOpportunity.UpdateContacts(New Guid() {item.ID}, Nothing)
                        Next
                    End If
                    cOpportunity.Update()
                    HostApplication.ApplicationState.CurrentOpportunity = cOpportunity
                    HostApplication.RefreshView(HostApplication.CurrentViewName)
                    Return True
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the same replace-all logic to companies, using the company picker seeded with the
    ''' opportunity's existing companies. Returns True once the set is replaced, False when the
    ''' picker returns Nothing.
    ''' </summary>
    Public Shared Function AttachOpportunityCompanies(ByVal HostApplication As ActApplication, ByVal cOpportunity As Opportunity) As Boolean

        Dim CompanyList As CompanyList

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If cOpportunity Is Nothing Then

            Else
                CompanyList = Nothing
                CompanyList = Classes.Companies.GetCompaniesfromPicker(HostApplication.ActFramework, cOpportunity.GetCompanies(Nothing), "Opportunity")
                If Not (CompanyList Is Nothing) Then
                    If CompanyList.Count = 0 Then
                        For Each item As Company In cOpportunity.GetCompanies(Nothing)
                            cOpportunity.UpdateCompanies(Nothing, New Guid() {item.ID})
                        Next
                    Else
                        For Each item As Company In cOpportunity.GetCompanies(Nothing)
                            cOpportunity.UpdateCompanies(Nothing, New Guid() {item.ID})
                        Next
                        For Each item As Company In CompanyList
                            cOpportunity.UpdateCompanies(New Guid() {item.ID}, Nothing)
                        Next
                    End If
                    Return True
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Lets the user choose an opportunity and links it to the current contact, company or group in
    ''' the matching list view. Returns the chosen opportunity, or Nothing when none was chosen.
    ''' </summary>
    Public Shared Function AttachOpportunity(ByVal HostApplication As ActApplication) As Opportunity

        ' Runs before the Try, so an error in the chooser reaches the caller directly.
        Dim cOpp As Opportunity = Classes.Opportunities.GetOpportunity(HostApplication, HostApplication.ActFramework)

        Dim sCaption As String

        Try
            If cOpp Is Nothing Then
                Return Nothing
            End If
            sCaption = HostApplication.CurrentViewName
            Select Case (sCaption)
                Case "Act.UI.IContactListView"
                    HostApplication.ApplicationState.CurrentContact.UpdateOpportunities(New Guid() {cOpp.ID}, Nothing)
                Case "Act.UI.ICompanyListView"
                    HostApplication.ApplicationState.CurrentCompany.UpdateOpportunities(New Guid() {cOpp.ID}, Nothing)
                Case "Act.UI.IGroupListView"
                    HostApplication.ApplicationState.CurrentGroup.UpdateOpportunities(New Guid() {cOpp.ID}, Nothing)
                Case "Act.UI.IOpportunityView"

                Case "Act.UI.ITaskView"
                    'Cannot attach opportunity
                Case Else

            End Select
            Return cOpp
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates an attachment from sDocumentName and records it on a General history for the
    ''' contact, falling back to the current contact. Errors are logged and the function returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function AttachDocumentToContact(ByVal HostApplication As ActApplication, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sDocumentName As String, ByVal sDisplayName As String) As Attachment

        Dim AttachedFile As Attachment

        Try
            If cContact Is Nothing Then cContact = HostApplication.ApplicationState.CurrentContact

            AttachedFile = HostApplication.ActFramework.SupplementalFileManager.CreateAttachment(AttachmentMate.MateToEntity, sDocumentName, sDisplayName, False)

            ' The history's regarding text is the attachment's file name, and both its start and
            ' end times are now.
            HostApplication.ActFramework.Histories.CreateHistory(cContact, Guid.Empty, New HistoryType(SystemHistoryType.General), False, System.DateTime.Now, System.DateTime.Now, AttachedFile.FileName, String.Empty, AttachedFile)

            Return AttachedFile

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument")
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Creates and saves an empty history for the current contact using the second entry returned
    ''' by GetHistoryTypes. The Integer result is never assigned, so it is 0.
    ''' </summary>
    Public Shared Function CreateHistory(ByVal HostApplication As ActApplication) As Integer

        Dim History As History

        Try
            History = HostApplication.ActFramework.Histories.CreateHistory(HostApplication.ApplicationState.CurrentContact, Guid.Empty, HostApplication.ActFramework.Histories.GetHistoryTypes()(1), False, System.DateTime.Now, System.DateTime.Now, "", "")

            History.Update()
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function EditHistory(ByVal HostApplication As ActApplication, ByVal activityType As String, ByVal historyType As String, ByVal sRegarding As String, ByVal sDetails As String, ByVal lOpen As Boolean) As Boolean
        ' Forwards to the five-argument EditHistory.
        Return EditHistory(HostApplication, activityType, historyType, sRegarding, sDetails)
    End Function
    ''' <summary>
    ''' Finds the history type named historyType among those of activityType, ignoring case, and
    ''' opens the extended history form prefilled with sRegarding and sDetails. If no such type
    ''' exists a warning is shown; either way the result is True.
    ''' </summary>
    Public Shared Function EditHistory(ByVal HostApplication As ActApplication, ByVal activityType As String, ByVal historyType As String, ByVal sRegarding As String, ByVal sDetails As String) As Boolean
        Dim cHistoryType As HistoryType
        Try
            ' The cursor is saved so that it can be restored after the wait cursor.
            Dim mCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            Dim PreferencesImpact As New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName

            ' History types are scoped to the activity type, so the same history name under
            ' another activity type is not found.
            Dim cHistoryTypes() As HistoryType = HostApplication.ActFramework.Histories.GetHistoryTypes(HostApplication.ActFramework.Activities.GetActivityType(activityType))

            cHistoryType = Nothing
            For Each item As HistoryType In cHistoryTypes
                If item.Name.ToUpper = historyType.ToUpper Then
                    cHistoryType = item
                    Exit For
                End If
            Next
            If Not cHistoryType Is Nothing Then
                Dim frmHistory As New frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, PreferencesImpact, cHistoryType, Nothing, sRegarding, sDetails)
                'Note: The second two paramas are a Regarding and Details field to prefill data.
                frmHistory.ShowDialog(HostApplication)
            Else
                MessageBox.Show("There needs to be a history type of '" & historyType & "' under an activity type of '" & activityType & "' for this script to work.", "History Button", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            System.Windows.Forms.Cursor.Current = mCursor
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Looks up the history type as EditHistory does, then records history according to the view. A
    ''' contact detail view saves it directly, company and group detail views go through the host's
    ''' dialogs, and an opportunity detail view uses the extended form for the selected contacts.
    ''' Returns True unless an exception occurs.
    ''' </summary>
    Public Shared Function CreateHistory(ByVal HostApplication As ActApplication, ByVal activityType As String, ByVal historyType As String, ByVal sRegarding As String, ByVal sDetails As String) As Boolean
        Dim cHistoryType As HistoryType
        Try
            Dim mCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            Dim PreferencesImpact As New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName

            Dim cHistoryTypes() As HistoryType = HostApplication.ActFramework.Histories.GetHistoryTypes(HostApplication.ActFramework.Activities.GetActivityType(activityType))

            cHistoryType = Nothing
            For Each item As HistoryType In cHistoryTypes
                If item.Name.ToUpper = historyType.ToUpper Then
                    cHistoryType = item
                    Exit For
                End If
            Next
            If Not cHistoryType Is Nothing Then
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' Saved immediately with a 30-minute span from now; no dialog appears.
                        Dim cHistory As History = HostApplication.ActFramework.Histories.CreateHistory(HostApplication.ApplicationState.CurrentContact, System.Guid.Empty, cHistoryType, False, System.DateTime.Now, System.DateTime.Now.AddMinutes(30), sRegarding, sDetails, Nothing)
                        cHistory.Update()
                    Case "Act.UI.ICompanyDetailView"
                        ' The host dialog starts empty: the looked-up history type, regarding and
                        ' details are not passed to it.
                        HostApplication.UIHistoryManager.RecordCompanyHistory(HostApplication.ApplicationState.CurrentCompany)
                    Case "Act.UI.IGroupDetailView"
                        HostApplication.UIHistoryManager.RecordGroupHistory(HostApplication.ApplicationState.CurrentGroup)
                    Case "Act.UI.IOpportunityDetailView"
                        ' The opportunity view's contact grid control named usrViewGeneric_Contact
                        ' supplies the selected contacts. When it is not found, nothing happens.
                        Dim ucView As usrViewGeneric = Classes.ACTAPPFunctions.FindControl("usrViewGeneric_Contact", HostApplication.CurrentView)
                        If Not ucView Is Nothing Then
                            If ucView.GetContactSelected Is Nothing Then
                                MessageBox.Show("You need to select a contact first.", "Impact")
                            Else
                                Dim frmHistory As New frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, PreferencesImpact, Nothing, ucView.GetContactListSelected(True), HostApplication.ActFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity), Nothing, "")
                                frmHistory.ShowDialog(HostApplication)
                            End If
                        End If
                    ' Other views, including list views, record nothing but still return True.
                    Case Else
                End Select
            Else
                MessageBox.Show("There needs to be a history type of '" & historyType & "' under an activity type of '" & activityType & "' for this script to work.", "History Button", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            System.Windows.Forms.Cursor.Current = mCursor
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates and saves a General note with noteText for the current contact without showing any
    ''' form.
    ''' </summary>
    Public Shared Function CreateNote(HostApplication As ActApplication, ByVal noteText As String) As Boolean

        Try
            Dim mCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim cNoteType As NoteType = New NoteType(SystemNoteType.General)
            Dim newNote As Note = HostApplication.ActFramework.Notes.CreateNote(cNoteType, noteText, Date.Now, False, HostApplication.ApplicationState.CurrentContact)
            newNote.Update()

            System.Windows.Forms.Cursor.Current = mCursor
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Creates a General note for the current contact, shows it in the note form, and saves it only
    ''' on OK. Errors are logged and give False, and a Nothing note shows a message and also returns
    ''' False.
    ''' </summary>
    Public Shared Function EditNote(HostApplication As ActApplication, ByVal noteText As String) As Boolean

        Try
            Dim mCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim CurrentDatabase As String = String.Empty
            Dim CurrentDatabaseName As String = "_Startup"
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            Dim PreferencesImpact As New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName

            Dim cNoteType As NoteType = New NoteType(SystemNoteType.General)
            ' The note is created unsaved, so cancelling the form leaves nothing stored.
            Dim newNote As Note = HostApplication.ActFramework.Notes.CreateNote(cNoteType, noteText, Date.Now, False, HostApplication.ApplicationState.CurrentContact)
            If newNote IsNot Nothing Then
                Dim frmNote As frmRecordNote = New frmRecordNote(HostApplication, HostApplication.ActFramework, PreferencesImpact, newNote)
                If frmNote.ShowDialog() = DialogResult.OK Then
                    newNote.Update()
                    System.Windows.Forms.Cursor.Current = mCursor
                    Return True
                Else
                    System.Windows.Forms.Cursor.Current = mCursor
                    Return False
                End If
            Else
                MessageBox.Show("Note could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "NoteEdit")
        End Try

    End Function
    ''' <summary>
    ''' EditCustom and CreateCustom wrap AddCustom. The Boolean chooses whether the new record opens
    ''' in the editor (True) or is saved directly (False).
    ''' </summary>
    Public Shared Function EditCustom(ByVal HostApplication As ActApplication, ByVal tableName As String) As Boolean
        Return AddCustom(HostApplication, tableName, True, "")
    End Function
    Public Shared Function EditCustom(ByVal HostApplication As ActApplication, ByVal tableName As String, ByVal defaultValues As String) As Boolean
        Return AddCustom(HostApplication, tableName, True, defaultValues)
    End Function
    Public Overloads Shared Function CreateCustom(ByVal HostApplication As ActApplication, ByVal tableName As String) As Boolean
        Return AddCustom(HostApplication, tableName, False, "")
    End Function
    Public Overloads Shared Function CreateCustom(ByVal HostApplication As ActApplication, ByVal tableName As String, ByVal defaultValues As String) As Boolean
        Return AddCustom(HostApplication, tableName, False, defaultValues)
    End Function
    Public Overloads Shared Function AddCustom(ByVal HostApplication As ActApplication, ByVal tableName As String, ByVal edit As Boolean) As Boolean
        Return AddCustom(HostApplication, tableName, edit, "")
    End Function

    ''' <summary>
    ''' Adds a record to the custom sub-entity table named tableName, linked to the current contact,
    ''' company, group or opportunity according to the view. Optional defaultValues fill fields
    ''' before the record is edited or saved. Returns True when the record is saved directly or the
    ''' editor returns OK or Yes.
    ''' </summary>
    Public Overloads Shared Function AddCustom(ByVal HostApplication As ActApplication, ByVal tableName As String, ByVal edit As Boolean, ByVal defaultValues As String) As Boolean
        Dim PreferencesView As Preferences_View
        Dim PreferencesImpact As Preferences_Impact
        Dim BindingSource As BindingSource
        Dim CurrentDatabase As String = String.Empty
        Dim CurrentDatabaseName As String = "_Startup"

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If HostApplication.ActFramework.IsLoggedOn Then
                CurrentDatabase = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostApplication.ActFramework.CurrentDatabase
            End If
            PreferencesImpact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", CurrentDatabase, CurrentDatabaseName)
            PreferencesImpact.CurrentDatabaseName = CurrentDatabaseName

            ' View preferences are keyed by the table name and use the shared-preferences flag
            ' from the impact preferences.
            PreferencesView = New Preferences_View(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString, CurrentDatabaseName, tableName, PreferencesImpact.SharedPreferences, "")
            Dim subItemEdit As CustomSubEntityGallanex = Nothing
            Dim lContacts As ContactList
            Dim lCompanies As CompanyList
            Dim lGroups As GroupList
            Dim lOpportunities As OpportunityList
            Dim tabMode As GallanexEnumorators.EntityTabMode
            Dim layoutFileName As String
            Dim ced As CustomEntityDescriptor
            Dim cm As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim customList As CustomEntityList(Of CustomSubEntityGallanex)

            Try
                ' Unsaved current records are saved first so that the new sub-entity can link to
                ' them. Failures here are ignored.
                If Not HostApplication Is Nothing Then
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        If HostApplication.ApplicationState.CurrentContact.IsNew Then
                            HostApplication.ApplicationState.CurrentContact.Update()
                        End If
                    End If
                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                        If HostApplication.ApplicationState.CurrentCompany.IsNew Then
                            HostApplication.ApplicationState.CurrentCompany.Update()
                        End If
                    End If
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                        If HostApplication.ApplicationState.CurrentGroup.IsNew Then
                            HostApplication.ApplicationState.CurrentGroup.Update()
                        End If
                    End If
                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                        If HostApplication.ApplicationState.CurrentOpportunity.IsNew Then
                            HostApplication.ApplicationState.CurrentOpportunity.Update()
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            lContacts = Nothing
            lCompanies = Nothing
            lGroups = Nothing
            lOpportunities = Nothing
            tabMode = GallanexEnumorators.EntityTabMode.ContactView
            layoutFileName = String.Empty
            ' If tableName resolves to no descriptor, cm stays Nothing and the first cm call below
            ' throws; the outer Catch logs it and the method returns False.
            ced = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostApplication.ActFramework, tableName)
            cm = Nothing
            If Not ced Is Nothing Then
                cm = HostApplication.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ced)
            End If

            customList = Nothing
            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"
                    tabMode = GallanexEnumorators.EntityTabMode.ContactView
                    layoutFileName = PreferencesImpact.CurrentDetailsLayoutFileName(tableName, "ContactView")
                    lContacts = HostApplication.ActFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                    Dim PrefValue As String = String.Empty
                    ' With AttachCompanyOnNew set to ALL, every company holding the contact as a
                    ' static member is linked, and with CURRENT only the contact's own company.
                    ' Any other value, including empty, is written back as None and no company is
                    ' linked.
                    PrefValue = PreferencesImpact.GetValue("AttachCompanyOnNew")

                    Select Case PrefValue.ToString.ToUpper
                        Case "ALL"
                            lCompanies = HostApplication.ActFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                        Case "CURRENT"
                            lCompanies = HostApplication.ActFramework.Companies.GetCompaniesByID(Nothing, New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID})
                        Case Else
                            PreferencesImpact.SetValue("AttachCompanyOnNew", "None")
                    End Select
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        ' customList holds the contact's existing records of this table; the
                        ' binding source below is built on it.
                        customList = cm.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Nothing, Nothing)
                    End If

                Case "Act.UI.ICompanyDetailView"
                    tabMode = GallanexEnumorators.EntityTabMode.CompanyView
                    layoutFileName = PreferencesImpact.CurrentDetailsLayoutFileName(tableName, "CompanyView")
                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                        lCompanies = HostApplication.ActFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                    Else
                        ' Without a current company the user picks companies, and cancelling
                        ' aborts with False. customList then stays Nothing.
                        Dim frm As New frmSelectGroupCompany(HostApplication.ActFramework, tableName)
                        frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                        If frm.ShowDialog = DialogResult.OK Then
                            lCompanies = frm.SelectedCompanies
                        Else
                            Return False
                        End If
                    End If
                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                        customList = cm.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Nothing, Nothing)
                    End If

                Case "Act.UI.IGroupDetailView"
                    tabMode = GallanexEnumorators.EntityTabMode.GroupView
                    layoutFileName = PreferencesImpact.CurrentDetailsLayoutFileName(tableName, "GroupsView")
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                        lGroups = HostApplication.ActFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                    Else
                        ' Same chooser as the company case, but for groups.
                        Dim frm As New frmSelectGroupCompany(HostApplication.ActFramework, tableName)
                        frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                        If frm.ShowDialog = DialogResult.OK Then
                            lGroups = frm.SelectedGroups
                        Else
                            Return False
                        End If
                    End If
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                        customList = cm.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Nothing, Nothing)
                    End If

                Case "Act.UI.IOpportunityDetailView"
                    tabMode = GallanexEnumorators.EntityTabMode.OpportunitiesView
                    layoutFileName = PreferencesImpact.CurrentDetailsLayoutFileName(tableName, "OpportunitiesView")
                    lOpportunities = HostApplication.ActFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
                    Dim PrefValue As String = String.Empty
                    ' With AttachOpportunityContacts set to ATTACHED, the opportunity's contacts
                    ' are linked too. Any other value is stored back as None.
                    PrefValue = PreferencesImpact.GetValue("AttachOpportunityContacts")

                    Select Case PrefValue.ToString.ToUpper
                        Case "ATTACHED"
                            ' lOpportunities(0) is the current opportunity, the only item in that
                            ' list.
                            lContacts = lOpportunities(0).GetContacts(Nothing)
                        Case Else
                            PreferencesImpact.SetValue("AttachOpportunityContacts", "None")
                    End Select
                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                        customList = cm.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Nothing, Nothing)
                    End If

                ' The task view keeps all link lists Nothing and continues with an unlinked
                ' record.
                Case "Act.UI.ITaskView"

                Case Else
                    ' Any other view creates nothing.
                    Return False
            End Select

            BindingSource = New BindingSource
            BindingSource.DataSource = customList

            Dim frmItemEdit As frmSubEntityItemEditGallanex = Nothing
            ' Creates the new item, adds it to the binding source and links it to the collected
            ' lists. When it returns Nothing, no defaults or save are applied and True is still
            ' returned.
            subItemEdit = Classes.CustomSubEntity.SubEntityItemAddToBindingSource(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityViewMode.EditRecord, tabMode, tableName, cm, BindingSource, Nothing, Nothing, Nothing, lContacts, lCompanies, lGroups, lOpportunities, PreferencesView, PreferencesImpact, PreferencesView.PreferenceFolderShared & layoutFileName, String.Empty, String.Empty, frmItemEdit, False)

            If Not subItemEdit Is Nothing Then

                ' defaultValues has the form name=value;name=value. For example,
                ' Status=Open;Count=3;Active=yes sets Status to Open, Count to 3, and Active to
                ' False, because only TRUE in any case counts as true. Entries without = are
                ' skipped, and for a=b=c only b is used.
                If Not defaultValues = "" Then
                    For i = 0 To Split(defaultValues, ";").Length - 1
                        If Split(defaultValues, ";")(i).ToString.Contains("=") Then
                            Dim name As String = Split(defaultValues, ";")(i).Split("="c)(0)
                            Dim value As String = Split(defaultValues, ";")(i).Split("="c)(1)
                            '"quantity=1,cost=100,price=125,discount=10"
                            'Original field value
                            Dim fieldDesc As CustomEntityFieldDescriptor = Nothing
                            ' Fields are matched by GetFieldDescriptorByANYString, and an unknown
                            ' name is skipped without a message.
                            fieldDesc = Classes.CustomSubEntity.GetFieldDescriptorByANYString(name, cm)
                            If Not fieldDesc Is Nothing Then
                                ' Each case converts the text to the field's type, and a value
                                ' that fails to convert is ignored, leaving the field unchanged.
                                Select Case fieldDesc.ACTFieldType
                                    Case 5 'TextField (MUST HAVE SPACE OR END OF STATEMENT HERE)
                                        Try
                                            fieldDesc.SetValue(subItemEdit, value) 'This goes to the object not the database
                                        Catch ex As Exception
                                        End Try
                                    ' Note fields receive no value.
                                    Case 14 'Note
                                        Try
                                        Catch ex As Exception
                                        End Try
                                    Case 13 'DateField
                                        Try
                                            If IsDate(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDateTime(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 8 'IntegerField
                                        Try
                                            ' IsNumeric accepts "1.5", but Convert.ToInt32 of that
                                            ' string throws, so the field is left as is. The money
                                            ' case below converts to Decimal instead.
                                            If IsNumeric(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToInt32(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 10 'DateTimeField
                                        Try
                                            If IsDate(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDateTime(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 12 'TimeField
                                        Try
                                            If IsDate(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDateTime(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 11 'DayField
                                        Try
                                            If IsDate(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDateTime(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 9 'DecimalField
                                        Try
                                            If IsNumeric(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDecimal(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 7 'MoneyField
                                        Try
                                            If IsNumeric(value) Then fieldDesc.SetValue(subItemEdit, Convert.ToDecimal(value))
                                        Catch ex As Exception
                                        End Try
                                    Case 0 'BooleanField
                                        Try
                                            If value.ToUpper = "TRUE" Then
                                                fieldDesc.SetValue(subItemEdit, True)
                                            Else
                                                fieldDesc.SetValue(subItemEdit, False)
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Case Else 'TextField (MUST HAVE SPACE OR END OF STATEMENT HERE)
                                        Try
                                            fieldDesc.SetValue(subItemEdit, value) 'This goes to the object not the database
                                        Catch ex As Exception
                                        End Try
                                End Select
                            End If
                        End If
                    Next
                End If

                ' With edit True the editor's result decides the return value; otherwise the item
                ' is saved as it stands.
                If edit = True Then
                    frmItemEdit = Nothing
                    Dim frmDr As DialogResult = Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, HostApplication.ActFramework, GallanexEnumorators.EntityViewMode.EditRecord, tabMode, subItemEdit, Nothing, Nothing, tableName, cm, BindingSource, Nothing, PreferencesView, PreferencesImpact, True, PreferencesView.PreferenceFolderShared & layoutFileName, frmItemEdit)
                    If frmDr = DialogResult.OK Or frmDr = DialogResult.Yes Then
                        Return True
                    Else
                        Return False
                    End If

                Else
                    subItemEdit.Update()
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return True
        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission error shows its message and all other errors are only logged; both fall
            ' through to return False.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "SubItemNew")
        End Try
        Return False

    End Function
End Class
