' Builds, in code, a dialog inside the ACT host that assembles an HTTP request from user-edited
' fields, fills its tokens from ACT contact data, and sends it through ZapierApiRunnerClient. The
' constructor loads the stored settings, creates the controls, then copies the settings into them.
' Each send path first writes the controls back through the settings store, then builds and
' validates a ZapierApiRequestSettings from the live controls, sends it and shows the response.
' Sends can go without a contact, for the current contact, or once per contact in the current
' list. Combo boxes are read and written by display text, so preset and auth-mode names also serve
' as the stored values.
Imports System.Text
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.UI

''' <summary>
''' Generic Zapier API / webhook runner for ACT.
'''
''' Uses one centralized settings store and the Zapier HTTP client.
''' Supports single-contact sends, current-list sends, token replacement,
''' JSON body editing, custom headers, and response viewing.
''' </summary>
Partial Public NotInheritable Class FrmZapierApiRunner

    ''' <summary>
    ''' Used only to reach ACT state: the current contact through ActContactReader and the current
    ''' contact list through ApplicationState.
    ''' </summary>
    Private ReadOnly _hostApp As ActApplication
    Private ReadOnly _settingsStore As ZapierApiRunnerSettingsStore
    ''' <summary>
    ''' The one settings object for the form's lifetime; SaveSettingsFromUi overwrites its fields
    ''' and hands it to the store on every save and every send.
    ''' </summary>
    Private _settings As ZapierApiRunnerSettings

    ''' <summary>
    ''' Order matters: settings must be loaded before LoadSettingsToUi reads them, and BuildUi must
    ''' create the controls before LoadSettingsToUi writes into them.
    ''' </summary>
    Public Sub New(hostApp As ActApplication)
        If hostApp Is Nothing Then Throw New ArgumentNullException("hostApp")

        _hostApp = hostApp
        _settingsStore = New ZapierApiRunnerSettingsStore()
        _settings = _settingsStore.Load()

        BuildUi()
        LoadSettingsToUi()
    End Sub

    ''' <summary>
    ''' Creates every control and assigns it to the form's control fields, lays them out in a
    ''' two-column table with labels on the left, and only then attaches the event handlers.
    ''' </summary>
    Private Sub BuildUi()
        Text = "Zapier API Runner"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Font = New Font("Segoe UI", 9.75F)
        Width = 980
        Height = 840

        Dim main As New TableLayoutPanel()
        main.Dock = DockStyle.Fill
        main.Padding = New Padding(14)
        main.ColumnCount = 2
        ' Thirteen rows are declared but only rows 0 to 11 receive controls; the last, 1-pixel row
        ' stays empty.
        main.RowCount = 13
        main.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 165))
        main.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))

        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' preset
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' url
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' method
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' auth mode
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' bearer token
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' api key header
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 86))  ' custom headers
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 74))  ' message
        ' The two percent rows share the height left after the fixed rows, 45 for the JSON body
        ' and 55 for the response.
        main.RowStyles.Add(New RowStyle(SizeType.Percent, 45.0F)) ' body json
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 76))  ' buttons panel
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))  ' status
        main.RowStyles.Add(New RowStyle(SizeType.Percent, 55.0F)) ' response
        main.RowStyles.Add(New RowStyle(SizeType.Absolute, 1))

        ' These item texts must match the strings compared in ApplySelectedPreset; a text with no
        ' matching branch falls through to the "Custom preset selected" status and changes
        ' nothing.
        cboPreset = New ComboBox()
        cboPreset.Dock = DockStyle.Fill
        cboPreset.DropDownStyle = ComboBoxStyle.DropDownList
        cboPreset.Items.Add("Custom")
        cboPreset.Items.Add("Zapier Catch Hook")
        cboPreset.Items.Add("Zapier Workflow API - Get Zaps")
        cboPreset.Items.Add("Zapier Workflow API - Guess Zap")
        cboPreset.Items.Add("Zapier Workflow API - Retrieve Action Run")
        cboPreset.Items.Add("Zapier Workflow API - Custom Endpoint")

        txtUrl = New TextBox()
        txtUrl.Dock = DockStyle.Fill

        cboMethod = New ComboBox()
        cboMethod.Dock = DockStyle.Left
        cboMethod.Width = 140
        cboMethod.DropDownStyle = ComboBoxStyle.DropDownList
        cboMethod.Items.Add("GET")
        cboMethod.Items.Add("POST")
        cboMethod.Items.Add("PUT")
        cboMethod.Items.Add("PATCH")
        cboMethod.Items.Add("DELETE")

        cboAuthMode = New ComboBox()
        cboAuthMode.Dock = DockStyle.Left
        cboAuthMode.Width = 220
        cboAuthMode.DropDownStyle = ComboBoxStyle.DropDownList
        ' Auth mode names are compared by text in UpdateAuthControls and ValidateRequestSettings
        ' and passed on as AuthModeName, so renaming an item changes which checks and controls
        ' apply.
        cboAuthMode.Items.Add("None")
        cboAuthMode.Items.Add("Bearer Token")
        cboAuthMode.Items.Add("API Key Header")
        cboAuthMode.Items.Add("Custom Headers Only")

        txtBearerToken = New TextBox()
        txtBearerToken.Dock = DockStyle.Fill
        ' The token and API key value are masked on screen, but SaveSettingsFromUi still hands
        ' them to the settings store with the other fields.
        txtBearerToken.UseSystemPasswordChar = True

        txtApiKeyHeaderName = New TextBox()
        txtApiKeyHeaderName.Dock = DockStyle.Fill

        txtApiKeyValue = New TextBox()
        txtApiKeyValue.Dock = DockStyle.Fill
        txtApiKeyValue.UseSystemPasswordChar = True

        txtCustomHeaders = New TextBox()
        txtCustomHeaders.Dock = DockStyle.Fill
        txtCustomHeaders.Multiline = True
        txtCustomHeaders.ScrollBars = ScrollBars.Vertical
        txtCustomHeaders.Font = New Font("Consolas", 9.25F)

        txtMessage = New TextBox()
        txtMessage.Dock = DockStyle.Fill
        txtMessage.Multiline = True
        txtMessage.ScrollBars = ScrollBars.Vertical

        txtBodyJson = New TextBox()
        txtBodyJson.Dock = DockStyle.Fill
        txtBodyJson.Multiline = True
        txtBodyJson.ScrollBars = ScrollBars.Both
        txtBodyJson.WordWrap = False
        txtBodyJson.Font = New Font("Consolas", 9.25F)

        txtStatus = New TextBox()
        txtStatus.Dock = DockStyle.Fill
        txtStatus.ReadOnly = True

        txtResponse = New TextBox()
        txtResponse.Dock = DockStyle.Fill
        txtResponse.Multiline = True
        txtResponse.ScrollBars = ScrollBars.Both
        txtResponse.WordWrap = False
        txtResponse.ReadOnly = True
        txtResponse.Font = New Font("Consolas", 9.25F)

        btnSave = New Button()
        btnSave.Text = "Save Settings"
        btnSave.Width = 125

        btnApplyPreset = New Button()
        btnApplyPreset.Text = "Apply Preset"
        btnApplyPreset.Width = 125

        btnSend = New Button()
        btnSend.Text = "Send"
        btnSend.Width = 125

        btnSendCurrentContact = New Button()
        btnSendCurrentContact.Text = "Send Current Contact"
        btnSendCurrentContact.Width = 165

        btnSendCurrentList = New Button()
        btnSendCurrentList.Text = "Send Current List"
        btnSendCurrentList.Width = 165

        btnInsertContactTemplate = New Button()
        btnInsertContactTemplate.Text = "Insert Contact JSON"
        btnInsertContactTemplate.Width = 155

        btnClearResponse = New Button()
        btnClearResponse.Text = "Clear Response"
        btnClearResponse.Width = 130

        AddRow(main, 0, "Preset", cboPreset)
        AddRow(main, 1, "URL", txtUrl)
        AddRow(main, 2, "Method", cboMethod)
        AddRow(main, 3, "Auth mode", cboAuthMode)
        AddRow(main, 4, "Bearer token", txtBearerToken)
        ' The API key row holds a nested panel with both the header name and value boxes, so it
        ' goes through AddRow like any single control.
        AddRow(main, 5, "API key header", BuildApiKeyPanel())
        AddRow(main, 6, "Custom headers", txtCustomHeaders)
        AddRow(main, 7, "Message", txtMessage)
        AddRow(main, 8, "JSON body", txtBodyJson)

        Dim buttonsPanel As New TableLayoutPanel()
        buttonsPanel.Dock = DockStyle.Fill
        buttonsPanel.ColumnCount = 1
        buttonsPanel.RowCount = 2
        buttonsPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))
        buttonsPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))

        Dim row1 As New FlowLayoutPanel()
        row1.Dock = DockStyle.Fill
        row1.FlowDirection = FlowDirection.LeftToRight
        row1.WrapContents = False
        row1.Controls.Add(btnSave)
        row1.Controls.Add(btnApplyPreset)
        row1.Controls.Add(btnInsertContactTemplate)
        row1.Controls.Add(btnClearResponse)

        Dim row2 As New FlowLayoutPanel()
        row2.Dock = DockStyle.Fill
        row2.FlowDirection = FlowDirection.LeftToRight
        row2.WrapContents = False
        row2.Controls.Add(btnSend)
        row2.Controls.Add(btnSendCurrentContact)
        row2.Controls.Add(btnSendCurrentList)

        buttonsPanel.Controls.Add(row1, 0, 0)
        buttonsPanel.Controls.Add(row2, 0, 1)

        ' Row 9 is filled by hand instead of through AddRow because its right cell is the two-row
        ' buttons panel built above.
        main.Controls.Add(New Label() With {.Text = "Actions", .Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft}, 0, 9)
        main.Controls.Add(buttonsPanel, 1, 9)

        AddRow(main, 10, "Status", txtStatus)
        AddRow(main, 11, "Response", txtResponse)

        Me.Controls.Add(main)

        ' Handlers are attached only after every control exists, so no handler can run against a
        ' control that has not been created yet.
        AddHandler btnSave.Click, AddressOf btnSave_Click
        AddHandler btnApplyPreset.Click, AddressOf btnApplyPreset_Click
        AddHandler btnSend.Click, AddressOf btnSend_Click
        AddHandler btnSendCurrentContact.Click, AddressOf btnSendCurrentContact_Click
        AddHandler btnSendCurrentList.Click, AddressOf btnSendCurrentList_Click
        AddHandler btnInsertContactTemplate.Click, AddressOf btnInsertContactTemplate_Click
        AddHandler btnClearResponse.Click, AddressOf btnClearResponse_Click
        ' Changing the preset selection deliberately does nothing; presets take effect only
        ' through the Apply Preset button.
        AddHandler cboPreset.SelectedIndexChanged, AddressOf cboPreset_SelectedIndexChanged
        AddHandler cboAuthMode.SelectedIndexChanged, AddressOf cboAuthMode_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Four columns: fixed label widths of 95 and 75 pixels, with the two text boxes splitting the
    ''' remaining width evenly.
    ''' </summary>
    Private Function BuildApiKeyPanel() As Control
        Dim pnl As New TableLayoutPanel()
        pnl.Dock = DockStyle.Fill
        pnl.ColumnCount = 4
        pnl.RowCount = 1
        pnl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 95))
        pnl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        pnl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 75))
        pnl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))

        pnl.Controls.Add(New Label() With {.Text = "Name", .Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft}, 0, 0)
        pnl.Controls.Add(txtApiKeyHeaderName, 1, 0)
        pnl.Controls.Add(New Label() With {.Text = "Value", .Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft}, 2, 0)
        pnl.Controls.Add(txtApiKeyValue, 3, 0)

        Return pnl
    End Function

    ''' <summary>
    ''' Puts a left-aligned label in column 0 and the given control in column 1 of the given row.
    ''' </summary>
    Private Shared Sub AddRow(pnl As TableLayoutPanel, row As Integer, labelText As String, rowControl As Control)
        pnl.Controls.Add(New Label() With {.Text = labelText, .Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft}, 0, row)
        pnl.Controls.Add(rowControl, 1, row)
    End Sub

    ''' <summary>
    ''' Null stored fields fall back to defaults. A stored text that matches no item still changes
    ''' the selection: SelectComboText picks index 0, so a stored method "HEAD" shows "GET", not the
    ''' "POST" default.
    ''' </summary>
    Private Sub LoadSettingsToUi()
        SelectComboText(cboPreset, If(_settings.PresetName, "Custom"))
        txtUrl.Text = If(_settings.Url, String.Empty)
        SelectComboText(cboMethod, If(_settings.Method, "POST"))
        SelectComboText(cboAuthMode, If(_settings.AuthModeName, "None"))
        txtBearerToken.Text = If(_settings.BearerToken, String.Empty)
        txtApiKeyHeaderName.Text = If(_settings.ApiKeyHeaderName, String.Empty)
        txtApiKeyValue.Text = If(_settings.ApiKeyValue, String.Empty)
        txtCustomHeaders.Text = If(_settings.CustomHeaders, String.Empty)
        txtMessage.Text = If(_settings.MessageText, String.Empty)

        ' A blank stored body is replaced by the contact template, so saving an empty body brings
        ' the template back the next time the form opens.
        If String.IsNullOrWhiteSpace(_settings.BodyJson) Then
            txtBodyJson.Text = ZapierApiRunnerPresets.GetContactBodyTemplate()
        Else
            txtBodyJson.Text = _settings.BodyJson
        End If

        ' Called explicitly so the credential boxes' enabled state matches the auth mode even when
        ' loading did not change the selection.
        UpdateAuthControls()
    End Sub

    ''' <summary>
    ''' URL and credentials are trimmed, but headers, message and body are stored exactly as typed,
    ''' so JSON line breaks and indentation are kept.
    ''' </summary>
    Private Sub SaveSettingsFromUi()
        _settings.PresetName = GetComboText(cboPreset, "Custom")
        _settings.Url = txtUrl.Text.Trim()
        _settings.Method = GetComboText(cboMethod, "POST")
        _settings.AuthModeName = GetComboText(cboAuthMode, "None")
        _settings.BearerToken = txtBearerToken.Text.Trim()
        _settings.ApiKeyHeaderName = txtApiKeyHeaderName.Text.Trim()
        _settings.ApiKeyValue = txtApiKeyValue.Text.Trim()
        _settings.CustomHeaders = txtCustomHeaders.Text
        _settings.MessageText = txtMessage.Text
        _settings.BodyJson = txtBodyJson.Text

        _settingsStore.Save(_settings)
        SetStatus("Settings saved.")
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        Try
            SaveSettingsFromUi()
        Catch ex As Exception
            ShowError("Save Settings", ex)
        End Try
    End Sub

    Private Sub btnApplyPreset_Click(sender As Object, e As EventArgs)
        Try
            ApplySelectedPreset()
        Catch ex As Exception
            ShowError("Apply Preset", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each send method has its own try/catch and re-enables the buttons itself, so these handlers
    ''' need no error handling.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs)
        SendRequestWithoutContact()
    End Sub

    Private Sub btnSendCurrentContact_Click(sender As Object, e As EventArgs)
        SendRequestForCurrentContact()
    End Sub

    Private Sub btnSendCurrentList_Click(sender As Object, e As EventArgs)
        SendRequestForCurrentContactList()
    End Sub

    ''' <summary>
    ''' Overwrites whatever body is in the editor without asking; the change is stored only by the
    ''' next save or send.
    ''' </summary>
    Private Sub btnInsertContactTemplate_Click(sender As Object, e As EventArgs)
        txtBodyJson.Text = ZapierApiRunnerPresets.GetContactBodyTemplate()
        SetStatus("Contact JSON template inserted.")
    End Sub

    Private Sub btnClearResponse_Click(sender As Object, e As EventArgs)
        txtStatus.Clear()
        txtResponse.Clear()
    End Sub

    Private Sub cboPreset_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Left empty so selection does not mutate fields unexpectedly.
    End Sub

    Private Sub cboAuthMode_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateAuthControls()
    End Sub

    ''' <summary>
    ''' Each matching branch sets method, auth mode, URL and body and then returns. Only the Catch
    ''' Hook branch also clears custom headers. No branch fills in a bearer token, so the Workflow
    ''' API presets fail validation at send time until one is entered. "Custom" and any unmatched
    ''' text only update the status.
    ''' </summary>
    Private Sub ApplySelectedPreset()
        Dim presetName As String

        presetName = GetComboText(cboPreset, "Custom")

        If String.Equals(presetName, "Zapier Catch Hook", StringComparison.OrdinalIgnoreCase) Then
            SelectComboText(cboMethod, "POST")
            SelectComboText(cboAuthMode, "None")
            ' Validation checks only the scheme, so this base URL passes validation as it stands.
            txtUrl.Text = "https://hooks.zapier.com/hooks/catch/"
            txtBodyJson.Text = ZapierApiRunnerPresets.GetContactBodyTemplate()
            txtCustomHeaders.Text = String.Empty
            SetStatus("Zapier Catch Hook preset applied.")
            Return
        End If

        If String.Equals(presetName, "Zapier Workflow API - Get Zaps", StringComparison.OrdinalIgnoreCase) Then
            SelectComboText(cboMethod, "GET")
            SelectComboText(cboAuthMode, "Bearer Token")
            txtUrl.Text = "https://api.zapier.com/v2/zaps"
            txtBodyJson.Text = String.Empty
            SetStatus("Zapier Get Zaps preset applied.")
            Return
        End If

        If String.Equals(presetName, "Zapier Workflow API - Guess Zap", StringComparison.OrdinalIgnoreCase) Then
            SelectComboText(cboMethod, "POST")
            SelectComboText(cboAuthMode, "Bearer Token")
            txtUrl.Text = "https://api.zapier.com/v2/guess"
            txtBodyJson.Text = ZapierApiRunnerPresets.GetGuessZapBodyTemplate()
            SetStatus("Zapier Guess Zap preset applied.")
            Return
        End If

        If String.Equals(presetName, "Zapier Workflow API - Retrieve Action Run", StringComparison.OrdinalIgnoreCase) Then
            SelectComboText(cboMethod, "GET")
            SelectComboText(cboAuthMode, "Bearer Token")
            ' The braced placeholder goes through ReplaceTokens like the rest of the URL;
            ' validation checks only the scheme, so the request is not blocked while it is still
            ' there.
            txtUrl.Text = "https://api.zapier.com/v2/action-runs/{ActionRunId}"
            txtBodyJson.Text = String.Empty
            SetStatus("Zapier Retrieve Action Run preset applied.")
            Return
        End If

        If String.Equals(presetName, "Zapier Workflow API - Custom Endpoint", StringComparison.OrdinalIgnoreCase) Then
            SelectComboText(cboMethod, "POST")
            SelectComboText(cboAuthMode, "Bearer Token")
            txtUrl.Text = "https://api.zapier.com/v2/"
            ' Opening and closing braces with an empty line between them.
            txtBodyJson.Text = "{" & vbCrLf & vbCrLf & "}"
            SetStatus("Zapier custom API endpoint preset applied.")
            Return
        End If

        SetStatus("Custom preset selected.")
    End Sub

    ''' <summary>
    ''' Passes Nothing as the contact, so only message text and any tokens that need no contact can
    ''' be filled in.
    ''' </summary>
    Private Sub SendRequestWithoutContact()
        Try
            ToggleButtons(False)
            ' Saving first means that even a request that later fails validation keeps the user's
            ' edits in the store.
            SaveSettingsFromUi()

            Dim settings As ZapierApiRequestSettings
            Dim client As ZapierApiRunnerClient
            Dim response As ZapierApiRunnerResponse

            settings = BuildRequestSettings(Nothing)
            client = New ZapierApiRunnerClient()
            response = client.Send(settings)

            ShowResponse(response)
        Catch ex As Exception
            ShowError("Send Zapier Request", ex)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    Private Sub SendRequestForCurrentContact()
        Try
            ToggleButtons(False)
            SaveSettingsFromUi()

            Dim currentContact As Act.Framework.Contacts.Contact
            Dim settings As ZapierApiRequestSettings
            Dim client As ZapierApiRunnerClient
            Dim response As ZapierApiRunnerResponse

            ' TryCast turns a missing contact and a non-Contact result into the same Nothing, and
            ' both end in the same error.
            currentContact = TryCast(ActContactReader.GetCurrentContact(_hostApp), Act.Framework.Contacts.Contact)
            If currentContact Is Nothing Then Throw New InvalidOperationException("No current ACT contact was found.")

            settings = BuildRequestSettings(currentContact)
            client = New ZapierApiRunnerClient()
            response = client.Send(settings)

            ShowResponse(response)
        Catch ex As Exception
            ShowError("Send Current Contact", ex)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    Private Sub SendRequestForCurrentContactList()
        Try
            ToggleButtons(False)
            SaveSettingsFromUi()

            Dim contacts As ContactList
            Dim client As ZapierApiRunnerClient
            Dim sentCount As Integer
            Dim failedCount As Integer
            Dim lastResponse As ZapierApiRunnerResponse
            Dim listContact As Act.Framework.Contacts.Contact
            Dim settings As ZapierApiRequestSettings

            contacts = _hostApp.ApplicationState.CurrentContactList
            ' A missing or empty list is rejected before any request goes out, and the summary box
            ' is not shown.
            If contacts Is Nothing OrElse contacts.Count = 0 Then Throw New InvalidOperationException("No current ACT contact list was found.")

            ' One client instance is reused for every contact in the list.
            client = New ZapierApiRunnerClient()
            sentCount = 0
            failedCount = 0
            lastResponse = Nothing

            ' Each contact has its own try/catch, so one failure does not stop the run. Nothing
            ' entries count as failed without a request. For example, with 10 contacts of which 2
            ' throw, the summary reads Sent 8, Failed 2.
            For Each listContact In contacts
                Try
                    If listContact Is Nothing Then
                        failedCount += 1
                        Continue For
                    End If

                    settings = BuildRequestSettings(listContact)
                    lastResponse = client.Send(settings)
                    sentCount += 1

                    ' The numerator counts successes, not position: if the first contact failed,
                    ' success on the third contact shows "Sent 2 of 10".
                    SetStatus("Sent " & sentCount.ToString() & " of " & contacts.Count.ToString() & " | " & ZapierActTokenResolver.GetContactDisplayName(listContact))
                    ' Runs pending UI messages so the status line repaints while the loop holds
                    ' the UI thread.
                    Application.DoEvents()
                Catch ex As Exception
                    failedCount += 1
                    SetStatus("Failed contact: " & ZapierActTokenResolver.GetContactDisplayName(listContact) & " | " & ex.Message)
                    Application.DoEvents()
                End Try
            Next

            ' Only the last successful response is shown; if every contact failed, the response
            ' box keeps its previous content.
            If lastResponse IsNot Nothing Then ShowResponse(lastResponse)

            MessageBox.Show(Me, "Zapier contact list request complete." & Environment.NewLine & Environment.NewLine & "Sent: " & sentCount.ToString() & Environment.NewLine & "Failed: " & failedCount.ToString(), "Zapier API Runner", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ShowError("Send Current Contact List", ex)
        Finally
            ToggleButtons(True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the live controls, not _settings. Tokens are replaced in URL, body and custom headers
    ''' using the contact, which may be Nothing, and the message text. Credentials are only trimmed.
    ''' </summary>
    Private Function BuildRequestSettings(sourceContact As Act.Framework.Contacts.Contact) As ZapierApiRequestSettings
        Dim settings As ZapierApiRequestSettings
        Dim methodName As String
        Dim authMode As String
        Dim messageText As String
        Dim resolvedUrl As String
        Dim resolvedBodyJson As String
        Dim resolvedHeaders As String

        ' Upper-cased even though the listed items already are, so Method is always upper case
        ' here.
        methodName = GetComboText(cboMethod, "POST").ToUpperInvariant()
        authMode = GetComboText(cboAuthMode, "None")
        messageText = txtMessage.Text

        resolvedUrl = ZapierActTokenResolver.ReplaceTokens(txtUrl.Text.Trim(), sourceContact, messageText, False)
        ' The last argument is True only for the body; URL and headers are resolved with False.
        resolvedBodyJson = ZapierActTokenResolver.ReplaceTokens(txtBodyJson.Text, sourceContact, messageText, True)
        resolvedHeaders = ZapierActTokenResolver.ReplaceTokens(txtCustomHeaders.Text, sourceContact, messageText, False)

        settings = New ZapierApiRequestSettings()
        settings.Url = resolvedUrl
        settings.Method = methodName
        settings.AuthModeName = authMode
        settings.BearerToken = txtBearerToken.Text.Trim()
        settings.ApiKeyHeaderName = txtApiKeyHeaderName.Text.Trim()
        settings.ApiKeyValue = txtApiKeyValue.Text.Trim()
        settings.CustomHeaders = resolvedHeaders
        settings.BodyJson = resolvedBodyJson

        ' Validation runs after token replacement, so it checks the URL and values that will
        ' actually be sent.
        ValidateRequestSettings(settings)

        Return settings
    End Function

    Private Shared Sub ValidateRequestSettings(settings As ZapierApiRequestSettings)
        If settings Is Nothing Then Throw New ArgumentNullException("settings")
        If String.IsNullOrWhiteSpace(settings.Url) Then Throw New InvalidOperationException("Enter the Zapier URL first.")
        If Not settings.Url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) AndAlso Not settings.Url.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("The Zapier URL must start with http:// or https://.")
        End If

        ' The one case where validation changes the settings: a blank method becomes POST.
        If String.IsNullOrWhiteSpace(settings.Method) Then settings.Method = "POST"

        If String.Equals(settings.AuthModeName, "Bearer Token", StringComparison.OrdinalIgnoreCase) Then
            If String.IsNullOrWhiteSpace(settings.BearerToken) Then Throw New InvalidOperationException("Bearer token is required for this Zapier request.")
        End If

        If String.Equals(settings.AuthModeName, "API Key Header", StringComparison.OrdinalIgnoreCase) Then
            If String.IsNullOrWhiteSpace(settings.ApiKeyHeaderName) Then Throw New InvalidOperationException("API key header name is required.")
            If String.IsNullOrWhiteSpace(settings.ApiKeyValue) Then Throw New InvalidOperationException("API key value is required.")
        End If
    End Sub

    ''' <summary>
    ''' The status line shows the HTTP code and a full date and time, instead of SetStatus's
    ''' time-only prefix. The headers section appears only when headers are non-blank; the body
    ''' section always appears, even when the body is empty.
    ''' </summary>
    Private Sub ShowResponse(response As ZapierApiRunnerResponse)
        Dim sb As StringBuilder

        If response Is Nothing Then
            SetStatus("No response.")
            Return
        End If

        txtStatus.Text = "HTTP " & response.StatusCode.ToString() & "  " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")

        sb = New StringBuilder()
        If Not String.IsNullOrWhiteSpace(response.ResponseHeaders) Then
            sb.AppendLine("HEADERS")
            sb.AppendLine("=======")
            sb.AppendLine(response.ResponseHeaders)
            sb.AppendLine()
        End If

        sb.AppendLine("BODY")
        sb.AppendLine("====")
        sb.AppendLine(response.ResponseBody)

        txtResponse.Text = sb.ToString()
    End Sub

    ''' <summary>
    ''' Shows the message in the status line and in a modal box titled with the failed action.
    ''' </summary>
    Private Sub ShowError(title As String, ex As Exception)
        SetStatus("Error: " & ex.Message)
        MessageBox.Show(Me, ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Prefixes a time stamp; a Nothing message leaves just the time stamp.
    ''' </summary>
    Private Sub SetStatus(message As String)
        txtStatus.Text = DateTime.Now.ToString("HH:mm:ss") & "  " & If(message, String.Empty)
    End Sub

    ''' <summary>
    ''' Disables all seven buttons and sets the wait cursor while a request runs; the input fields
    ''' stay editable.
    ''' </summary>
    Private Sub ToggleButtons(isEnabled As Boolean)
        btnSave.Enabled = isEnabled
        btnApplyPreset.Enabled = isEnabled
        btnSend.Enabled = isEnabled
        btnSendCurrentContact.Enabled = isEnabled
        btnSendCurrentList.Enabled = isEnabled
        btnInsertContactTemplate.Enabled = isEnabled
        btnClearResponse.Enabled = isEnabled
        UseWaitCursor = Not isEnabled
    End Sub

    ''' <summary>
    ''' Changes only the enabled state: values in disabled boxes are kept, and BuildRequestSettings
    ''' still copies them into the request whatever the mode.
    ''' </summary>
    Private Sub UpdateAuthControls()
        Dim authMode As String

        authMode = GetComboText(cboAuthMode, "None")

        txtBearerToken.Enabled = String.Equals(authMode, "Bearer Token", StringComparison.OrdinalIgnoreCase)
        txtApiKeyHeaderName.Enabled = String.Equals(authMode, "API Key Header", StringComparison.OrdinalIgnoreCase)
        txtApiKeyValue.Enabled = String.Equals(authMode, "API Key Header", StringComparison.OrdinalIgnoreCase)
    End Sub

    ''' <summary>
    ''' Returns the default when there is no combo or no selection; otherwise returns the selected
    ''' item's display text as it is.
    ''' </summary>
    Private Shared Function GetComboText(cbo As ComboBox, defaultValue As String) As String
        If cbo Is Nothing Then Return defaultValue
        If cbo.SelectedItem Is Nothing Then Return defaultValue
        Return cbo.SelectedItem.ToString()
    End Function

    ''' <summary>
    ''' Matches item text without regard to letter case and stops at the first match. If nothing
    ''' matches, it falls back to the first item, which here is "Custom", "GET" or "None".
    ''' </summary>
    Private Shared Sub SelectComboText(cbo As ComboBox, comboText As String)
        Dim item As Object

        If cbo Is Nothing Then Return

        For Each item In cbo.Items
            If item IsNot Nothing AndAlso String.Equals(item.ToString(), comboText, StringComparison.OrdinalIgnoreCase) Then
                cbo.SelectedItem = item
                Return
            End If
        Next

        ' A combo with no items keeps its current selection.
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

End Class
