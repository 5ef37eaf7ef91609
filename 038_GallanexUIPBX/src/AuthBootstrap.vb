' Gets OAuth tokens for a call-events client and returns an event listener that is already started
' and logs to the debug output. The refresh token is stored between runs in a per-user file
' encrypted with Windows DPAPI. InitClientAndStartListenerAsync first tries to refresh with the
' stored token. If that fails, or no token is stored, it runs the interactive authorization-code
' flow. Either way it saves the new refresh token, gives the tokens to the client and wraps the
' client in a polling listener.
Imports System.IO
Imports System.Text
Imports System.Threading

''' <summary>
''' One-stop helper to: (1) refresh using stored refresh token (if available),
''' else (2) do interactive Authorization Code exchange via loopback,
''' build the GotoConnectClient with known tokens, and return a started GotoEventListener.
''' </summary>
Public Module AuthBootstrap

    Public Event Info(message As String)

    Private ReadOnly BaseApi As String = "https://api.goto.com"
    Private ReadOnly TokenUrl As String = "https://authentication.logmeininc.com/oauth/token"
    ''' <summary>
    ''' Used when the caller passes Nothing for scopes; the interactive flow requests these scopes.
    ''' </summary>
    Private ReadOnly DefaultScopes As String() = {"call-events.v1.events.read"}

    ''' <summary>
    ''' Folder under the roaming application data path; SaveRefreshToken creates it on first save.
    ''' </summary>
    Private ReadOnly AppFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ImpactPBX")
    Private ReadOnly RefreshFile As String = Path.Combine(AppFolder, "goto.refresh")
    ''' <summary>
    ''' Protect and Unprotect must get the same entropy bytes, so changing this value makes stored
    ''' files unreadable and forces interactive login on the next run.
    ''' </summary>
    Private ReadOnly Entropy As Byte() = System.Text.Encoding.UTF8.GetBytes("ImpactPBX-Goto-Entropy-1")

    Private Sub SaveRefreshToken(refresh As String)
        ' Blank tokens are not written, so any file already stored stays as it is.
        If String.IsNullOrWhiteSpace(refresh) Then Return
        Try
            If Not Directory.Exists(AppFolder) Then Directory.CreateDirectory(AppFolder)
            Dim data = System.Text.Encoding.UTF8.GetBytes(refresh)
            ' With CurrentUser scope, only the same Windows user account can decrypt the file;
            ' write errors are only logged, so a login still succeeds but will need to be repeated
            ' next run.
            File.WriteAllBytes(RefreshFile, System.Security.Cryptography.ProtectedData.Protect(data, Entropy, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Debug.WriteLine("[WARN] SaveRefreshToken failed: " & ex.Message)
        End Try
    End Sub

    Private Function LoadRefreshToken() As String
        Try
            ' A missing file, a corrupt file or a file from another user all return Nothing, which
            ' sends the caller down the interactive path.
            If Not File.Exists(RefreshFile) Then Return Nothing
            Dim bytes = File.ReadAllBytes(RefreshFile)
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(bytes, Entropy, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Debug.WriteLine("[WARN] LoadRefreshToken failed: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Full bootstrapping flow:
    ''' 1) Create client with clientId/secret.
    ''' 2) If refresh token exists → try refresh → SetKnownTokens.
    ''' 3) Else → interactive AuthorizationCodeBroker → store refresh → SetKnownTokens.
    ''' 4) Construct GotoEventListener, wire logs, call Start().
    ''' </summary>
    Public Async Function InitClientAndStartListenerAsync(clientId As String,
                                                          clientSecret As String,
                                                          Optional scopes As String() = Nothing,
                                                          Optional cancel As CancellationToken = Nothing) As Task(Of GotoEventListener)

        If scopes Is Nothing Then scopes = DefaultScopes

        Dim client = New GotoConnectClient(BaseApi, TokenUrl, clientId, clientSecret, scopes, Nothing)
        client.AllowClientCredentialsFallback = False

        Dim tokens As GotoAuthCodeBroker.TokenResponse = Nothing

        ' (A) Try refresh path first
        Dim existingRefresh = LoadRefreshToken()
        ' Any exception in this block, including cancellation, is caught and clears tokens so step
        ' (B) runs instead.
        If Not String.IsNullOrWhiteSpace(existingRefresh) Then
            Try
                Dim b0 = New GotoAuthCodeBroker()
                AddHandler b0.Info, Sub(m) Debug.WriteLine("[INFO] " & m)
                tokens = Await b0.RefreshAsync(clientId, clientSecret, existingRefresh, cancel)
                ' Saves the refresh token from the response, replacing the stored one; if the
                ' response has none, the old file is kept.
                SaveRefreshToken(tokens.RefreshToken)
                Debug.WriteLine("[OK] Token refreshed.")
            Catch ex As Exception
                Debug.WriteLine("[WARN] Refresh failed, falling back to interactive auth: " & ex.Message)
                tokens = Nothing
            End Try
        End If

        ' (B) Interactive if needed
        If tokens Is Nothing Then
            Dim broker = New GotoAuthCodeBroker()
            AddHandler broker.Info, Sub(m) Debug.WriteLine("[INFO] " & m)
            AddHandler broker.Success, Sub(m) Debug.WriteLine("[OK] " & m)
            AddHandler broker.Warning, Sub(m) Debug.WriteLine("[WARN] " & m)
            AddHandler broker.Error, Sub(m) Debug.WriteLine("[ERR] " & m)
            AddHandler broker.AuthorizationUrlReady, Sub(url) Debug.WriteLine("[AUTH] " & url)

            ' Exceptions from the interactive flow are not caught here, so they reach the caller
            ' and no listener is created.
            tokens = Await broker.AcquireTokensAsync(clientId, clientSecret, scopes, CStr(53123), 53123, cancel)
            SaveRefreshToken(tokens.RefreshToken)
        End If

        ' (C) Inject tokens into client
        client.SetKnownTokens(tokens.AccessToken, tokens.RefreshToken, tokens.ExpiresAtUtc)

        ' (D) Listener
        Dim listener = New GotoEventListener(client)
        ' Polls every 5000 ms, that is every 5 seconds.
        listener.PollIntervalMs = 5000
        listener.EventsEndpointPath = "call-events/v1/events"

        ' Handlers are attached before Start so that messages from the first poll are logged.
        AddHandler listener.Info, Sub(msg) Debug.WriteLine("[INFO] " & msg)
        AddHandler listener.Warning, Sub(msg) Debug.WriteLine("[WARN] " & msg)
        AddHandler listener.Error, Sub(msg) Debug.WriteLine("[ERR] " & msg)
        AddHandler listener.IncomingCallDetected, Sub(fromNum, toNum) Debug.WriteLine($"Incoming: {fromNum} → {toNum}")

        ' Start is called before returning, so the caller gets a listener that is already running
        ' and must not start it again.
        listener.Start()
        Return listener
    End Function

End Module
