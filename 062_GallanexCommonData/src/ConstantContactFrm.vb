' Provides a dialog that pushes ACT contacts to Constant Contact, either the current contact or
' every contact in the current ACT contact list, into one chosen Constant Contact list. One
' mutable settings object is loaded from the settings store at construction, and every action
' first copies the UI values back into it and saves it. OAuth login, list loading and pushing each
' build their own OAuth or API client from those settings. During each action the buttons are
' disabled, and they are re-enabled in a Finally block. Progress and errors are written to a
' timestamped log box, and failures are also shown in a message box.
Option Strict On
Option Explicit On

Imports Act.Framework.Contacts
Imports Act.UI

Public NotInheritable Class ConstantContactFrm

    ''' <summary>
    ''' Host application handle; the current contact and the current contact list are read through
    ''' it.
    ''' </summary>
    Private ReadOnly _hostApp As ActApplication
    ''' <summary>
    ''' Loads and saves the settings; it is also handed to every API client built here.
    ''' </summary>
    Private ReadOnly _settingsStore As ConstantContactSettingsStore
    ''' <summary>
    ''' The one settings instance shared by all actions; SaveSettingsFromUi overwrites its fields
    ''' from the controls before each action uses it.
    ''' </summary>
    Private _settings As ConstantContactSettings

    ''' <summary>
    ''' The controls must exist before LoadSettingsToUi fills them, so BuildUi runs first; settings
    ''' are loaded before both.
    ''' </summary>
    Public Sub New(ByVal hostApp As ActApplication)
        If hostApp Is Nothing Then
            Throw New ArgumentNullException("hostApp")
        End If

        _hostApp = hostApp
        _settingsStore = New ConstantContactSettingsStore()
        _settings = _settingsStore.Load()

        BuildUi()
        LoadSettingsToUi()
    End Sub

    ''' <summary>
    ''' Lays out a two-column grid: a fixed 150-pixel label column and a value column that takes the
    ''' remaining width. Rows 0–4 are fixed-height fields and row 5 holds the two rows of action
    ''' buttons. The log fills row 6 plus the two 1-pixel rows below it, so it gets all the leftover
    ''' height.
    ''' </summary>
    Private Sub BuildUi()
        Me.Text = "Push ACT Contact to Constant Contact"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Font = New Font("Segoe UI", 9.75F)
        Me.Width = 780
        Me.Height = 640

        Dim root As TableLayoutPanel = New TableLayoutPanel()
        root.Dock = DockStyle.Fill
        root.Padding = New Padding(14)
        root.ColumnCount = 2
        root.RowCount = 9
        root.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 150.0F))
        root.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 76.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 1.0F))
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 1.0F))

        txtClientId = New TextBox() With {
            .Dock = DockStyle.Fill,
            .UseSystemPasswordChar = True
        }

        txtRedirectUri = New TextBox() With {
            .Dock = DockStyle.Fill
        }

        cboLists = New ComboBox() With {
            .Dock = DockStyle.Fill,
            .DropDownStyle = ComboBoxStyle.DropDownList
        }

        chkRequireConsent = New CheckBox() With {
            .Text = "Require ACT consent field before push",
            .Checked = True,
            .Dock = DockStyle.Fill
        }

        txtConsentField = New TextBox() With {
            .Dock = DockStyle.Fill
        }

        btnSave = New Button() With {.Text = "Save Settings", .Width = 125}
        btnConnect = New Button() With {.Text = "Connect OAuth", .Width = 125}
        btnLoadLists = New Button() With {.Text = "Load Lists", .Width = 125}
        btnPushCurrent = New Button() With {.Text = "Push Current Contact", .Width = 165}
        btnPushCurrentList = New Button() With {.Text = "Push Current List", .Width = 165}

        txtLog = New TextBox()
        txtLog.Multiline = True
        txtLog.ScrollBars = ScrollBars.Vertical
        txtLog.Dock = DockStyle.Fill
        txtLog.ReadOnly = True

        AddRow(root, 0, "Client ID", txtClientId)
        AddRow(root, 1, "Redirect URI", txtRedirectUri)
        AddRow(root, 2, "List", cboLists)
        AddRow(root, 3, "Consent", chkRequireConsent)
        AddRow(root, 4, "Consent field", txtConsentField)

        Dim actions As TableLayoutPanel = New TableLayoutPanel()
        actions.Dock = DockStyle.Fill
        actions.ColumnCount = 1
        actions.RowCount = 2
        actions.RowStyles.Add(New RowStyle(SizeType.Absolute, 34.0F))
        actions.RowStyles.Add(New RowStyle(SizeType.Absolute, 34.0F))

        Dim left As FlowLayoutPanel = New FlowLayoutPanel()
        left.Dock = DockStyle.Fill
        left.FlowDirection = FlowDirection.LeftToRight
        left.WrapContents = False
        left.Controls.Add(btnSave)
        left.Controls.Add(btnConnect)
        left.Controls.Add(btnLoadLists)

        Dim right As FlowLayoutPanel = New FlowLayoutPanel()
        right.Dock = DockStyle.Fill
        right.FlowDirection = FlowDirection.LeftToRight
        right.WrapContents = False
        right.Controls.Add(btnPushCurrent)
        right.Controls.Add(btnPushCurrentList)

        actions.Controls.Add(left, 0, 0)
        actions.Controls.Add(right, 0, 1)

        root.Controls.Add(New Label() With {
            .Text = "Actions",
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleLeft
        }, 0, 5)

        root.Controls.Add(actions, 1, 5)

        root.Controls.Add(New Label() With {
            .Text = "Log",
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.TopLeft
        }, 0, 6)

        root.Controls.Add(txtLog, 1, 6)
        ' Spans rows 6–8 so the log also covers the two 1-pixel spacer rows.
        root.SetRowSpan(txtLog, 3)

        Me.Controls.Add(root)

        AddHandler btnSave.Click, AddressOf btnSave_Click
        AddHandler btnConnect.Click, AddressOf btnConnect_Click
        AddHandler btnLoadLists.Click, AddressOf btnLoadLists_Click
        AddHandler btnPushCurrent.Click, AddressOf btnPushCurrent_Click
        AddHandler btnPushCurrentList.Click, AddressOf btnPushCurrentList_Click
    End Sub

    ''' <summary>
    ''' Places a left-aligned caption in column 0 and the given control in column 1 of the same row.
    ''' </summary>
    Private Shared Sub AddRow(ByVal pnl As TableLayoutPanel, ByVal row As Integer, ByVal labelText As String, ByVal control As Control)
        pnl.Controls.Add(New Label() With {
            .Text = labelText,
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleLeft
        }, 0, row)

        pnl.Controls.Add(control, 1, row)
    End Sub

    ''' <summary>
    ''' Only saving needs its own error box here; the other handlers call methods that catch and
    ''' report their own exceptions.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SaveSettingsFromUi()
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As EventArgs)
        Connect()
    End Sub

    Private Sub btnLoadLists_Click(ByVal sender As Object, ByVal e As EventArgs)
        LoadLists()
    End Sub

    Private Sub btnPushCurrentList_Click(ByVal sender As Object, ByVal e As EventArgs)
        PushCurrentContactList()
    End Sub

    Private Sub btnPushCurrent_Click(ByVal sender As Object, ByVal e As EventArgs)
        PushCurrentContact()
    End Sub

    ''' <summary>
    ''' Missing values fall back to the default redirect URI and consent field name shown in the
    ''' code.
    ''' </summary>
    Private Sub LoadSettingsToUi()
        txtClientId.Text = If(_settings.ClientId, String.Empty)
        txtRedirectUri.Text = If(String.IsNullOrWhiteSpace(_settings.RedirectUri), "http://127.0.0.1:61873/", _settings.RedirectUri)
        chkRequireConsent.Checked = _settings.RequireConsentField
        txtConsentField.Text = If(String.IsNullOrWhiteSpace(_settings.ConsentFieldName), "MARKETING_OPT_IN", _settings.ConsentFieldName)

        ' When a default list was saved, one placeholder item is built from it, so a push can run
        ' without loading lists first. If no name was saved, the ID is shown as the name.
        cboLists.Items.Clear()

        If Not String.IsNullOrWhiteSpace(_settings.DefaultListId) Then
            cboLists.Items.Add(New ContactListItem() With {
                .ListId = _settings.DefaultListId,
                .Name = If(String.IsNullOrWhiteSpace(_settings.DefaultListName), _settings.DefaultListId, _settings.DefaultListName)
            })

            cboLists.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Called at the start of every action, so edits take effect and are persisted even if that
    ''' action then fails; a failure here lands in the caller's Catch. If no list is selected, the
    ''' saved default list is left unchanged.
    ''' </summary>
    Private Sub SaveSettingsFromUi()
        _settings.ClientId = txtClientId.Text.Trim()
        ' The redirect URI is stored trimmed and with a trailing slash.
        _settings.RedirectUri = NormalizeRedirectUri(txtRedirectUri.Text.Trim())
        _settings.RequireConsentField = chkRequireConsent.Checked
        _settings.ConsentFieldName = txtConsentField.Text.Trim()

        Dim selected As ContactListItem = TryCast(cboLists.SelectedItem, ContactListItem)

        If selected IsNot Nothing Then
            _settings.DefaultListId = selected.ListId
            _settings.DefaultListName = selected.Name
        End If

        _settingsStore.Save(_settings)
        Log("Settings saved.")
    End Sub

    ''' <summary>
    ''' Runs the PKCE login, stores the tokens and then reloads the lists with the new token.
    ''' </summary>
    Private Sub Connect()
        Try
            ToggleButtons(False)
            SaveSettingsFromUi()

            If String.IsNullOrWhiteSpace(_settings.ClientId) Then
                Throw New InvalidOperationException("Enter the Constant Contact Client ID first.")
            End If

            Dim oauth As ConstantContactOAuthClient = New ConstantContactOAuthClient(_settings)
            Dim token As OAuthTokenResponse = oauth.LoginWithPkce()

            _settings.AccessToken = token.AccessToken

            ' An earlier refresh token is kept when the response does not include a new one.
            If Not String.IsNullOrWhiteSpace(token.RefreshToken) Then
                _settings.RefreshToken = token.RefreshToken
            End If

            ' The expiry is set 300 seconds early, with a floor of 60 seconds. Example:
            ' ExpiresInSeconds = 3600 gives now + 3300 s; ExpiresInSeconds = 200 gives max(60,
            ' -100), so now + 60 s.
            _settings.AccessTokenExpiresUtc = DateTime.UtcNow.AddSeconds(Math.Max(60, token.ExpiresInSeconds - 300))
            _settingsStore.Save(_settings)

            Log("OAuth connected and token saved.")
            ' LoadLists disables and re-enables the buttons itself and handles its own errors, so
            ' a list failure is reported separately from the OAuth result.
            LoadLists()
        Catch ex As Exception
            Log("OAuth failed: " & ex.Message)
            MessageBox.Show(Me, ex.Message, "Constant Contact OAuth", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    Private Sub LoadLists()
        Try
            ToggleButtons(False)
            ' Saving first also records the current selection as the default list, so
            ' SelectDefaultList can reselect it after the combo is cleared.
            SaveSettingsFromUi()

            Dim api As ConstantContactApiClient = New ConstantContactApiClient(_settings, _settingsStore)
            Dim lists As List(Of ContactListItem) = api.GetContactLists()

            cboLists.Items.Clear()

            ' Sorts by name, ignoring case. A null item or null name compares as an empty string,
            ' so such entries sort first.
            lists.Sort(Function(a As ContactListItem, b As ContactListItem) As Integer
                           Dim an As String = String.Empty
                           Dim bn As String = String.Empty

                           If a IsNot Nothing AndAlso a.Name IsNot Nothing Then an = a.Name
                           If b IsNot Nothing AndAlso b.Name IsNot Nothing Then bn = b.Name

                           Return String.Compare(an, bn, StringComparison.OrdinalIgnoreCase)
                       End Function)

            For Each item As ContactListItem In lists
                cboLists.Items.Add(item)
            Next

            SelectDefaultList(lists)
            Log("Loaded " & lists.Count.ToString() & " Constant Contact lists.")
        Catch ex As Exception
            Log("Load lists failed: " & ex.Message)
            MessageBox.Show(Me, ex.Message, "Constant Contact Lists", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the item whose ListId matches the saved default, ignoring case. Clearing Items also
    ''' clears the selection, so if nothing matches, the first item is chosen. With an empty list,
    ''' nothing is selected.
    ''' </summary>
    Private Sub SelectDefaultList(ByVal lists As List(Of ContactListItem))
        If lists Is Nothing Then
            Return
        End If

        Dim target As String = _settings.DefaultListId

        If Not String.IsNullOrWhiteSpace(target) Then
            For Each item As Object In cboLists.Items
                Dim list As ContactListItem = TryCast(item, ContactListItem)

                If list IsNot Nothing AndAlso String.Equals(list.ListId, target, StringComparison.OrdinalIgnoreCase) Then
                    cboLists.SelectedItem = list
                    Exit For
                End If
            Next
        End If

        If cboLists.SelectedItem Is Nothing AndAlso cboLists.Items.Count > 0 Then
            cboLists.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Pushes every contact in ACT's current contact list and counts each one as pushed, skipped or
    ''' failed. A per-contact Try keeps one failure from stopping the rest.
    ''' </summary>
    Private Sub PushCurrentContactList()
        Try
            ToggleButtons(False)
            SaveSettingsFromUi()

            Dim selected As ContactListItem = TryCast(cboLists.SelectedItem, ContactListItem)

            If selected Is Nothing Then
                Throw New InvalidOperationException("Select a Constant Contact list first.")
            End If

            Dim contactList As Act.Framework.Contacts.ContactList = _hostApp.ApplicationState.CurrentContactList

            ' An empty list is treated as an error instead of reporting a summary of zeros.
            If contactList Is Nothing OrElse contactList.Count = 0 Then
                Throw New InvalidOperationException("No current ACT contact list was found.")
            End If

            Dim mapper As ActToConstantContactMapper = New ActToConstantContactMapper()
            Dim api As ConstantContactApiClient = New ConstantContactApiClient(_settings, _settingsStore)

            Dim pushed As Integer = 0
            Dim skipped As Integer = 0
            Dim failed As Integer = 0

            For Each contact As Act.Framework.Contacts.Contact In contactList
                Try
                    If contact Is Nothing Then
                        skipped += 1
                        Continue For
                    End If

                    ' A Nothing payload from the mapper means the contact is not to be pushed, and
                    ' it is counted as skipped, not failed.
                    Dim payload As ConstantContactSignupPayload = mapper.MapCurrentContact(contact, selected.ListId, _settings)

                    If payload Is Nothing Then
                        skipped += 1
                        Log("Skipped contact: " & contact.FullName)
                        Continue For
                    End If

                    Dim result As ConstantContactPushResult = api.CreateOrUpdateContact(payload)

                    pushed += 1
                    Log("Pushed: " & contact.FullName & " | " & result.Action & " | contact_id=" & result.ContactId)

                    ' Processes pending UI messages so the log repaints during long pushes; the
                    ' buttons are disabled during this.
                    Application.DoEvents()
                Catch ex As Exception
                    failed += 1

                    Dim contactName As String = ""

                    ' FullName is read inside its own Try, so an exception there cannot escape
                    ' this Catch and end the whole loop.
                    Try
                        If contact IsNot Nothing Then
                            contactName = contact.FullName
                        End If
                    Catch
                        contactName = ""
                    End Try

                    If String.IsNullOrWhiteSpace(contactName) Then
                        contactName = "(unknown contact)"
                    End If

                    Log("Failed: " & contactName & " | " & ex.Message)

                End Try
            Next

            ' The summary is shown even when every contact failed; only errors before the loop
            ' reach the outer Catch.
            MessageBox.Show(Me,
                "Constant Contact list push complete." & Environment.NewLine & Environment.NewLine &
                "Pushed: " & pushed.ToString() & Environment.NewLine &
                "Skipped: " & skipped.ToString() & Environment.NewLine &
                "Failed: " & failed.ToString(),
                "Push Complete",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
        Catch ex As Exception
            Log("Push contact list failed: " & ex.Message)
            MessageBox.Show(Me, ex.Message, "Push Current Contact List", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes only the contact the host reports as current. The outcome is shown in the log and in
    ''' a message box.
    ''' </summary>
    Private Sub PushCurrentContact()
        Try
            ToggleButtons(False)
            SaveSettingsFromUi()

            Dim selected As ContactListItem = TryCast(cboLists.SelectedItem, ContactListItem)

            If selected Is Nothing Then
                Throw New InvalidOperationException("Select a Constant Contact list first.")
            End If

            Dim contact As Object = ActContactReader.GetCurrentContact(_hostApp)

            If contact Is Nothing Then
                Throw New InvalidOperationException("No current ACT contact was found.")
            End If

            Dim mapper As ActToConstantContactMapper = New ActToConstantContactMapper()
            Dim payload As ConstantContactSignupPayload = mapper.MapCurrentContact(contact, selected.ListId, _settings)

            If payload Is Nothing Then
                Log("Skipped. Current contact did not meet push requirements.")
                ' Returning inside Try still runs Finally, so the buttons are re-enabled.
                Return
            End If

            Dim api As ConstantContactApiClient = New ConstantContactApiClient(_settings, _settingsStore)
            Dim result As ConstantContactPushResult = api.CreateOrUpdateContact(payload)

            Log("Constant Contact result: " & result.Action & " | contact_id=" & result.ContactId)

            MessageBox.Show(Me,
                "Constant Contact result: " & result.Action & Environment.NewLine & result.ContactId,
                "Push Complete",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
        Catch ex As Exception
            Log("Push failed: " & ex.Message)
            MessageBox.Show(Me, ex.Message, "Push Current Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables all five action buttons together and shows the wait cursor while they
    ''' are disabled. Each action calls it with False on entry and True in Finally.
    ''' </summary>
    Private Sub ToggleButtons(ByVal enabled As Boolean)
        btnSave.Enabled = enabled
        btnConnect.Enabled = enabled
        btnLoadLists.Enabled = enabled
        btnPushCurrent.Enabled = enabled
        btnPushCurrentList.Enabled = enabled
        Me.UseWaitCursor = Not enabled
    End Sub

    ''' <summary>
    ''' Returns without logging if the log box has not been created yet. Each line starts with the
    ''' local time in 24-hour HH:mm:ss format.
    ''' </summary>
    Private Sub Log(ByVal message As String)
        If txtLog Is Nothing Then Return

        txtLog.AppendText(DateTime.Now.ToString("HH:mm:ss") & "  " & message & Environment.NewLine)
    End Sub

    Private Shared Function NormalizeRedirectUri(ByVal uri As String) As String
        If String.IsNullOrWhiteSpace(uri) Then
            Return "http://127.0.0.1:61873/"
        End If

        If uri.EndsWith("/") Then
            Return uri
        End If

        Return uri & "/"
    End Function

End Class
