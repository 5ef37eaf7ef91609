' Dialog for starting a free trial or signing in to an existing account, built around the first
' row of the Registration object's RegTable. RefreshGUI fills the form from that row, or from the
' host's contact record, on load and whenever the trial/existing choice changes; UpdateTrialRecord
' writes the fields back. The OK button, or closing the form, which runs the same handler once,
' either validates the contact details and sends them with host and plugin details to
' Registration.RegisterTrial, or looks up the account's subscriptions and passes a chosen serial
' to the key-activation dialog. The shared ProductMode field carries the outcome to the caller
' after the form closes. Other links open web pages or child lookup dialogs.
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities.GallanexEnumorators

Public Class frmFREENagRegistration
    ''' <summary>
    ''' Result read by the caller once the form closes: EvalStart after a successful or
    ''' already-filled trial registration, RegistrationFailed when registration returns False or
    ''' throws. Being Shared, it is one value shared by every instance of this form.
    ''' </summary>
    Public Shared ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode
    Private Registration As Registration
    ''' <summary>
    ''' Typed as Object, so every member used on it is late-bound and resolved at run time; it is
    ''' only touched after an IsNothing check.
    ''' </summary>
    Private ACTAPP As Object
    ''' <summary>
    ''' Set to True as soon as the OK handler runs, so the FormClosing handler that follows does not
    ''' submit the registration a second time.
    ''' </summary>
    Private isclosing As Boolean = False
    ''' <summary>
    ''' Receives the serial chosen in the account lookup dialog and is handed to the key-activation
    ''' dialog, which then clears it.
    ''' </summary>
    Dim TempSerialNumber As String = "" 'not a global but send by frmaccountlookup form.
    ''' <summary>
    ''' Registration must be stored here before Load fires, because RefreshGUI reads it straight
    ''' away.
    ''' </summary>
    Public Sub New(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean, ByVal Registration As Registration)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.ACTAPP = ACTAPP
        Me.Registration = Registration
        Try
            ' Selecting either radio button clears the other, so radAccountTrial raises
            ' CheckedChanged on every switch and this single handler keeps the panels in step.
            AddHandler radAccountTrial.CheckedChanged, AddressOf radAccountCreate_CheckedChanged
        Catch ex As Exception
            LogError.Write(ex, "New")
        End Try
    End Sub
    Private Sub radAccountCreate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshGUI()
    End Sub
    Private Sub frmNag_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshGUI()
    End Sub
    ''' <summary>
    ''' Brings every control into line with the current state: which panel is active, the product
    ''' header, the grace-period bar and text, the extend-trial button, and the contact fields.
    ''' </summary>
    Public Sub RefreshGUI()
        Try
            pnlTrial.Enabled = radAccountTrial.Checked
            pnlExisiting.Enabled = Not radAccountTrial.Checked
            pnlExisiting.BorderStyle = If(pnlExisiting.Enabled = False, BorderStyle.None, BorderStyle.FixedSingle)
            pnlTrial.BorderStyle = If(pnlExisiting.Enabled = False, BorderStyle.FixedSingle, BorderStyle.None)
            llForgotPassword.Visible = Not radAccountTrial.Checked

            UiBtnOK.Text = IIf(radAccountTrial.Checked = True, "Continue", "Log In")

            lblProductNameHeader.Text = Registration.ProductNameAddon
            lblImpactVersion.Text = "Version " & Registration.ProductVersionAddon
            Dim brDaysRemaining As Integer = Registration.GraceDaysRemainingAddon
            ' Scales the bar to a 30-day trial. "/" is floating-point division and CInt rounds the
            ' result, so a 310 px bar with 12 days left gives 310/30 = 10.33, times 12 = 124 px.
            pnlProgressBarAmount.Width = CInt((CInt(pnlProgressBar.Width) / 30) * CInt(brDaysRemaining))
            Me.Text = Registration.ProductNameAddon

            lblRemaining.Text = brDaysRemaining.ToString & " days remain in the trial."
            ' Zero days shows "trial expired", turns the bar reddish and offers an extension. From
            ' 1 to 4 days the extension is also offered, and from 5 days up the button is hidden.
            If brDaysRemaining = 0 Then
                lblRemaining.Text = "  trial expired"
                lblRemaining2.Text = lblRemaining.Text
                pnlProgressBar.BackColor = Color.FromArgb(CType(255, Byte), CType(128, Byte), CType(128, Byte))
                uibtnExtendTrial.Visible = True
                uibtnExtendTrial.Enabled = True
            Else
                lblRemaining.Text = "  " & brDaysRemaining.ToString & " days remain in the trial."
                lblRemaining2.Text = lblRemaining.Text
                If brDaysRemaining < 5 Then
                    uibtnExtendTrial.Visible = True
                    uibtnExtendTrial.Enabled = True
                Else
                    uibtnExtendTrial.Visible = False
                End If
            End If
            ' Removing each handler before adding it stops repeated RefreshGUI calls from
            ' attaching the same handler twice; removing a handler that is not attached does
            ' nothing. This makes the bar and both labels act like the extend button.
            If uibtnExtendTrial.Visible = True Then
                RemoveHandler pnlProgressBar.Click, AddressOf uibtnExtendTrial_Click
                RemoveHandler lblRemaining.Click, AddressOf uibtnExtendTrial_Click
                RemoveHandler lblRemaining2.Click, AddressOf uibtnExtendTrial_Click
                AddHandler pnlProgressBar.Click, AddressOf uibtnExtendTrial_Click
                AddHandler lblRemaining.Click, AddressOf uibtnExtendTrial_Click
                AddHandler lblRemaining2.Click, AddressOf uibtnExtendTrial_Click
            End If

            ' An empty Email in row 0 means no details have been saved yet, so the fields are
            ' prefilled from the host's contact record; otherwise the saved values are shown. Row
            ' 0 must exist, or the Catch below shows the error.
            If Registration.RegTable.Rows(0).Item("Email").ToString = String.Empty Then
                PopulateFromMyRecord()
            Else
                txtContact.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.ContactColumn.ColumnName).ToString
                txtemail.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.EmailColumn.ColumnName).ToString
                txtCompany.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.CompanyColumn.ColumnName).ToString
                txtPhone.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.PhoneColumn.ColumnName).ToString
                txtAddress.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.AddressColumn.ColumnName).ToString
                txtCity.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.CityColumn.ColumnName).ToString
                txtState.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.StateColumn.ColumnName).ToString
                txtPostal.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.PostalCodeColumn.ColumnName).ToString
                txtCountry.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.CountryColumn.ColumnName).ToString
                txtResellerID.Text = Registration.RegTable.Rows(0).Item(Registration.RegTable.resellerIDColumn.ColumnName).ToString
            End If

        Catch ex As Exception
            ' Errors are shown to the user here rather than written to the log.
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Issues a GET to the vendor site and returns True only when the response status is OK.
    ''' HttpWebRequest throws a WebException for error statuses, so those, and any other failure,
    ''' return False; any other non-throwing status falls through to the default False.
    ''' </summary>
    Public Shared Function GotInternet() As Boolean
        Try
            Dim objNetRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create("http://www.vendor.example"), Net.HttpWebRequest)
            Using objNetResp As Net.HttpWebResponse = CType(objNetRequest.GetResponse(), Net.HttpWebResponse)
                objNetRequest.Abort()
                If objNetResp.StatusCode = System.Net.HttpStatusCode.OK Then
                    Return True
                End If
            End Using
        Catch xWebEx As Net.WebException
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An extension needs the install ID stored in row 0. ExtendTrial's result selects the outcome:
    ''' -1 reports a wrong code, 0 shows nothing, and 1 refreshes first so the new day count is
    ''' already visible behind the congratulation message.
    ''' </summary>
    Private Sub uibtnExtendTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnExtendTrial.Click
        Try
            If Registration.RegTable.Rows(0).Item(Registration.RegTable.InstallIDColumn.ColumnName).ToString = String.Empty Then
                MessageBox.Show("Local issue extending your trial. Please contact support@vendor.example" & vbCr & vbCr & "The current install code could not be found. ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Select Case Registration.ExtendTrial(Registration.RegTable.Rows(0).Item(Registration.RegTable.InstallIDColumn.ColumnName).ToString)
                    Case -1
                        MessageBox.Show("Extension code NOT correct." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 0
                    Case 1
                        RefreshGUI()
                        MessageBox.Show("Congratulations. Your trial has been extended." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "uibtnExtendTrial_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Closing through the title bar still runs the OK logic once. The guard matters because the OK
    ''' handler calls Me.Close, which raises this event again. The close is never cancelled here.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If isclosing = False Then
                isclosing = True
                UiBtnOK_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Form1_FormClosing")
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the OK and Log In buttons. isclosing is set first so that the Me.Close calls below
    ''' do not come back through FormClosing into this method.
    ''' </summary>
    Private Sub UiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click, UiBtnLogIn.Click
        Cursor.Current = Cursors.WaitCursor
        isclosing = True
        Try
            If radAccountTrial.Checked Then
                ' An expired evaluation gets no further trial, so the trial path stops here
                ' without any message.
                If ProductMode = ProductMode.EvalExpired Then Exit Sub    'zero days they already have license no grace
                Dim IsValidAccount As Boolean = False

                ' If the stored row already holds an email, validation and the server call are
                ' skipped: the current fields are saved, the mode is set to EvalStart and the form
                ' closes.
                If Registration.RegTable.Rows(0).Item("Email").ToString <> String.Empty Then
                    'Ok this must have been automatically setup
                    ProductMode = ProductMode.EvalStart
                    UpdateTrialRecord()
                    Me.Close()
                    Exit Sub
                End If
                ' A blank contact or email always stops the submission. When a host contact exists
                ' the user may accept a prefill, and then presses OK again to review and submit.
                If txtemail.Text.Trim = String.Empty Or txtContact.Text.Trim = String.Empty Then
                    If Not IsNothing(Registration._cContact) Then
                        If MessageBox.Show("Contact and email is empty." & vbCr & vbCr & "Use information from My Record?", Registration.ProductNameAddon, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then PopulateFromMyRecord()
                    Else
                        MessageBox.Show("Please enter contact and email to register your free version.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Exit Sub
                ElseIf (txtemail.Text.Trim.ToUpper = "customer1@blocked-one.example".ToUpper) Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                ElseIf (txtemail.Text.Trim.ToUpper = "customer2@blocked-two.example".ToUpper) Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                ElseIf (txtemail.Text.Trim.ToUpper = "customer2@blocked-two-mail.example".ToUpper) Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                End If


                ' The trimmed email must pass ChkValidEmail (at most 255 characters, required). On
                ' failure the box is highlighted and focused and nothing is sent.
                If ChkValidEmail(txtemail.Text.Trim, 255, True) = False Then
                    MessageBox.Show("Please enter a valid email address.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtemail.BackColor = Color.LightYellow
                    txtemail.Focus()
                    Exit Sub
                Else

                    Dim _numberOfAGUsers As String = String.Empty
                    Dim _totalNumberOfActUsers As String = String.Empty
                    'get number of users
                    Try
                        ' Counts of available and allowed users come from the host through late
                        ' binding; any failure is ignored and leaves empty strings to send.
                        If Not IsNothing(ACTAPP) Then
                            _numberOfAGUsers = ACTAPP.ActFramework.Activities.GetAvailUsers.Count.ToString
                            _totalNumberOfActUsers = ACTAPP.ActFramework.GetAllowedUserCount(True).ToString
                        End If
                    Catch ex As Exception
                    End Try

                    Dim _plugins As String = String.Empty
                    Try
                        ' Builds a "; "-separated list of extra DLLs in the Plugins folder,
                        ' skipping names that start with the listed prefixes (compared in upper
                        ' case) and names found in _MSOnly. If the folder is missing, the
                        ' exception is swallowed and the list stays empty.
                        Dim fileNames As String() = System.IO.Directory.GetFiles(Application.StartupPath & "\Plugins\")
                        Dim item As System.Collections.IEnumerator = fileNames.GetEnumerator()
                        Dim _part As String = String.Empty
                        Dim _MSOnly As String = "ACTSPE2005.dll;adxloader64.dll;adxloader.dll;adodb.dll;bcParser.NET.dll;ICSharpCode.SharpZipLib.dll;GroupControls.dll;AccountingLinkConversion.dll;Interop.CDO.dll;Interop.LinkDataWrapperLib.dll;Interop.SHDocVw.dll;LinkDataWrapper.dll;MSHTML.dll;NetworkEnumerator.dll;PdfMetamorphosis.dll;TimeSpan2.dll"
                        While item.MoveNext()
                            ' Keeps only the file name, so "...\Plugins\Foo.dll" becomes
                            ' "Foo.dll".
                            _part = item.Current.Substring(item.Current.LastIndexof("\") + 1)
                            If Not _part.ToUpper.StartsWith("ACT.") And _
                            Not _part.ToUpper.StartsWith("JANUS.") And _
                            Not _part.ToUpper.StartsWith("ActiveDatabaseSoftware.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("ObroVik.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("CrystalDecisions.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("DevComponents.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("DevExpress.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("Gallanex.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("Interop.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("Microsoft.".ToUpper) And _
                                Not _part.ToUpper.StartsWith("Keyoti.".ToUpper) And _
                            Not _part.ToUpper.StartsWith("JANUS.") And _
                            _part.ToUpper.EndsWith(".DLL") Then
                                ' IndexOf is a case-sensitive substring search, so a name is
                                ' skipped only when it appears in _MSOnly with the same casing;
                                ' "timespan2.dll" would still be listed.
                                If _MSOnly.IndexOf(_part) = -1 Then
                                    _plugins = _plugins & _part & "; "

                                End If
                            End If

                        End While
                    Catch ex As Exception
                    End Try
                    Try
                        'Capture information only see no personel information is collect. 
                        Dim _dbLoc As String = String.Empty, _databases As String = String.Empty
                        ' Host version, name, window text and open database file are sent only
                        ' when a host object was supplied; otherwise they go as empty strings.
                        Dim _ACT As String = String.Empty, _ACTText As String = String.Empty, _ACTPading As String = String.Empty
                        If Not IsNothing(ACTAPP) Then
                            _ACT = ACTAPP.ProductVersion
                            _ACTText = ACTAPP.ProductName
                            _ACTPading = ACTAPP.Text
                            _databases = ACTAPP.PADFileToOpen
                        Else
                        End If


                        ' Sends the trimmed contact fields, host details, user counts, plugin list
                        ' and tracking code. On True the local row is saved and the mode becomes
                        ' EvalStart. On False, or on any exception, the mode becomes
                        ' RegistrationFailed and the form still closes, so the caller sees the
                        ' result only through ProductMode.
                        If Registration.RegisterTrial(Registration.ProductSKUAddon, Registration.ProductVersionAddon, txtContact.Text.Trim, txtemail.Text.Trim, txtCompany.Text.Trim, txtPhone.Text.Trim, txtAddress.Text.Trim, txtCity.Text.Trim, _
                             txtState.Text.Trim, txtPostal.Text.Trim, txtCountry.Text, _ACT, _ACTText, _ACTPading, _databases, _numberOfAGUsers, _totalNumberOfActUsers, _plugins, txtTrackCode.Text.Trim) = True Then
                            UpdateTrialRecord()
                            MessageBox.Show("Congratulations. Your software has been registered." & vbCr & vbCr & "Click OK to continue", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ProductMode = ProductMode.EvalStart

                            Me.Close()
                        Else
                            ProductMode = ProductMode.RegistrationFailed
                            Me.Close()
                        End If
                    Catch ex As Exception
                        ProductMode = ProductMode.RegistrationFailed
                        Me.Close()
                    End Try

                End If
            Else 'Account Exists is selected
                ' Existing-account path: the email must be valid and known to the server before
                ' subscriptions are fetched with the password. A returned table named "error"
                ' carries the server's text in row 0, column "message". A DataSet with no tables
                ' does nothing, and any other result opens the account lookup dialog.
                If ChkValidEmail(txtAccountEmail.Text.Trim, 255, True) Then
                    If Registration.AccountExists(txtAccountEmail.Text.Trim) Then
                        Dim ds As DataSet = Registration.AccountSubscriptionsv8(txtAccountEmail.Text.Trim, txtAccountPassword.Text.Trim)
                        If ds.Tables.Contains("error") Then
                            Dim test = ds.Tables.Contains("error")
                            MessageBox.Show(CStr(ds.Tables("error").Rows(0).Item("message")), "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        ElseIf ds.Tables.Count = 0 Then
                        Else
                            Dim Accountlookup As New frmAccountLookup(Registration, ds, txtAccountEmail.Text, txtAccountPassword.Text)
                            If Accountlookup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                TempSerialNumber = Accountlookup.SerialNumber
                                ' The link handler is called directly with Nothing arguments; it
                                ' reads neither argument, only TempSerialNumber and the text
                                ' boxes.
                                LnkRegister_LinkClicked(Nothing, Nothing)
                            End If
                        End If
                    Else
                        MessageBox.Show("Account does not exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                Else
                    MessageBox.Show("Please enter a valid email address.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            End If 'create account or activate

        Catch ex As Exception
            LogError.Write(ex, "uibtnExtendTrial_Click")
        End Try


    End Sub
    ''' <summary>
    ''' Copies name, email, company, phone and address fields from the host contact record into the
    ''' text boxes. It does nothing when no contact is available and never touches the reseller ID.
    ''' </summary>
    Private Sub PopulateFromMyRecord()
        Try
            If Not IsNothing(Registration._cContact) Then
                txtContact.Text = Registration._cContact.Fields("TBL_CONTACT.FULLNAME", True)
                txtemail.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                txtCompany.Text = Registration._cContact.Fields("TBL_CONTACT.COMPANYNAME", True)
                txtPhone.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True)
                txtAddress.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_LINE1", True)
                txtCity.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_CITY", True)
                txtState.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_STATE", True)
                txtPostal.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                txtCountry.Text = Registration._cContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateFromMyRecord")
        End Try


    End Sub
    ''' <summary>
    ''' Writes the text boxes, including the reseller ID, into row 0 and then persists them with
    ''' SaveTrialRecord. The values are stored untrimmed, unlike those sent to RegisterTrial.
    ''' </summary>
    Private Sub UpdateTrialRecord()
        Try
            'Save gui to register
            Registration.RegTable.Rows(0).Item(Registration.RegTable.ContactColumn.ColumnName) = txtContact.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.EmailColumn.ColumnName) = txtemail.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CompanyColumn.ColumnName) = txtCompany.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.PhoneColumn.ColumnName) = txtPhone.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.AddressColumn.ColumnName) = txtAddress.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CityColumn.ColumnName) = txtCity.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.StateColumn.ColumnName) = txtState.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.PostalCodeColumn.ColumnName) = txtPostal.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CountryColumn.ColumnName) = txtCountry.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.resellerIDColumn.ColumnName) = txtResellerID.Text
            Registration.SaveTrialRecord()

        Catch ex As Exception
            LogError.Write(ex, "SaveTrialRecord")
        End Try


    End Sub
    ''' <summary>
    ''' An empty or Nothing value passes only when it is not required. Otherwise the value must be
    ''' no longer than MaxLength, use only letters, digits, "_", "@", "." and "-", contain a single
    ''' "@" that is neither first nor among the last three characters, and have a "." somewhere
    ''' after the character following the "@".
    ''' </summary>
    Public Function ChkValidEmail(ByVal Value As String, Optional ByVal MaxLength As Integer = 255, Optional ByVal IsRequired As Boolean = True) As Boolean
        If Value Is Nothing OrElse Value.Length = 0 Then Return Not IsRequired
        If Value.Length > MaxLength Then Return False

        ' Only allow letters, digits, underline, @, dot, and dash
        If Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then
            Return False
        End If

        ' Ensure exactly one "@" character
        Dim i As Integer = Value.IndexOf("@"c)
        If i <= 0 Or i >= Value.Length - 3 Then Return False
        ' A second "@" anywhere after the first rejects the value.
        If Not Value.IndexOf("@"c, i + 1) < 0 Then Return False

        ' Ensure a dot follows the "@"
        Dim j As Integer = Value.LastIndexOf("."c)
        If j < 0 Or j <= i + 1 Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Opens the support page in the default browser through the shell.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/Support.aspx")
    End Sub
    ''' <summary>
    ''' Opens the feature-request page in the default browser.
    ''' </summary>
    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/FeatureRequest.aspx")

    End Sub
    ''' <summary>
    ''' Prefixes the given name with the assembly's resource namespace and loads that manifest
    ''' resource as a Bitmap. It returns Nothing when no resource has that name, and any exception
    ''' goes back to the caller.
    ''' </summary>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Try
            ' This will return an embedded resource from the Resources file 
            Dim strImageName As String = ""
            strImageName = "Gallanex.Common.WebService." & strName
            Dim resStream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strImageName)
            If resStream IsNot Nothing Then Return New Bitmap(resStream)
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/")
    End Sub

    ''' <summary>
    ''' Opens the key-activation dialog with the current contact, email and any serial chosen during
    ''' account lookup, and closes this form when activation returns OK. The serial is cleared
    ''' either way, so a later open starts without it. Any failure is reported as a folder-access
    ''' problem that shows the registration file path.
    ''' </summary>
    Private Sub LnkRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkPurchased.LinkClicked
        Try
            Dim Form As New frmKeyActivate(txtemail.Text, txtContact.Text, Registration, True, TempSerialNumber)
            If Form.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
            TempSerialNumber = String.Empty
        Catch ex As Exception
            MessageBox.Show(Registration.ProductNameAddon & " error: Drive or directory access denied." & vbCr & "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & "Roaming Profile path= " & Registration.RegTableNameAndPath, Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the product's registry key under HKEY_LOCAL_MACHINE from PluginMode, falling back to
    ''' the Impact key, and reads that key's URLPurchase value when the key exists; otherwise the
    ''' built-in purchase URL is kept.
    ''' </summary>
    Private Sub LnkBuyLicense_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkBuyLicense.LinkClicked
        Dim Key As Microsoft.Win32.RegistryKey
        Dim _RegLocation As String = "Software\Gallanex Impact\"
        Select Case Registration.PluginMode
            Case PluginMode.CalandarPlusMain
                _RegLocation = "Software\Gallanex Calendar\"
            Case PluginMode.CompanyListEx
                _RegLocation = "Software\Gallanex CompanyList\"
            Case PluginMode.ContactListEx
                _RegLocation = "Software\Gallanex ContactList\"
            Case PluginMode.CreateMultipleActivities
                _RegLocation = "Software\Gallanex CreateMultipleActivities\"
            Case PluginMode.DashBoard
                _RegLocation = "Software\Gallanex DashBoard\"
            Case PluginMode.Exporter
                _RegLocation = "Software\Gallanex Exporter\"
            Case PluginMode.GroupListEx
                _RegLocation = "Software\Gallanex GroupList\"
            Case PluginMode.HistoryListMain
                _RegLocation = "Software\Gallanex HistoryList\"
            Case PluginMode.Impact
                _RegLocation = "Software\Gallanex Impact\"
            Case PluginMode.NoteListEx
                _RegLocation = "Software\Gallanex NoteList\"
            Case PluginMode.OpportunityListMain
                _RegLocation = "Software\Gallanex OpportunityList\"
            Case PluginMode.ReportDesigner
                _RegLocation = "Software\Gallanex ReportDesigner\"
            Case PluginMode.ReportRuntime
                _RegLocation = "Software\Gallanex ReportRuntime\"
            Case PluginMode.SmartNotes
                _RegLocation = "Software\Gallanex SmartNotes\"
            Case PluginMode.TabIndicator
                _RegLocation = "Software\Gallanex TabIndicator\"
            Case PluginMode.Tables
                _RegLocation = "Software\Gallanex Tables\"
            Case PluginMode.TablesWeb
                _RegLocation = "Software\Gallanex TablesWeb\"
            Case PluginMode.TaskListEx
                _RegLocation = "Software\Gallanex TaskList\"
            Case PluginMode.Wizards
                _RegLocation = "Software\Gallanex Activities\"
            Case Else
                _RegLocation = "Software\Gallanex Impact\"
        End Select

        Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_RegLocation, False)
        Dim _URLPurchase As String = "http://www.vendor.example/item.aspx?sku=DCIMP80&Action=Add"
        If Not IsNothing(Key) Then
            _URLPurchase = CStr(Key.GetValue("URLPurchase", String.Empty))
        End If

        ' Older SKU codes in a stored URL are replaced with the current product SKU so the
        ' purchase page adds the right item.
        If _URLPurchase.Contains("DCIMP60") Then _URLPurchase = _URLPurchase.Replace("DCIMP60", Registration.ProductSKUAddon)
        If _URLPurchase.Contains("DCIMP50") Then _URLPurchase = _URLPurchase.Replace("DCIMP50", Registration.ProductSKUAddon)

        System.Diagnostics.Process.Start(_URLPurchase)
    End Sub

    ''' <summary>
    ''' Opens the fixed subscription purchase page and then goes straight to the key-activation
    ''' dialog, so a key can be entered once it is bought.
    ''' </summary>
    Private Sub LnkBuySubscription_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkBuySubscription.LinkClicked
        Dim _URLPurchase As String = "http://www.vendor.example/item.aspx?sku=DCIMP80&Action=Add"
        System.Diagnostics.Process.Start(_URLPurchase)
        LnkRegister_LinkClicked(sender, e)
    End Sub

    ''' <summary>
    ''' The reseller lookup dialog returns an email, which becomes the reseller ID saved with the
    ''' trial record.
    ''' </summary>
    Private Sub linkReselerLookup_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkReselerLookup.LinkClicked
        Try
            Dim Form As New frmResellerLookup(Registration, txtResellerID.Text)
            If Form.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtResellerID.Text = Form.email
            End If
        Catch ex As Exception
            LogError.Write(ex, "linkReselerLookup_LinkClicked")
        End Try

    End Sub

    ''' <summary>
    ''' Sends a password reminder only after the email passes ChkValidEmail and the server confirms
    ''' the account exists; each failure focuses the email box. Exceptions are shown with the
    ''' entered email and also logged.
    ''' </summary>
    Private Sub llForgotPassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llForgotPassword.LinkClicked

        Try
            If ChkValidEmail(Me.txtAccountEmail.Text, 255, True) Then
                If Registration.AccountExists(Me.txtAccountEmail.Text.Trim) Then
                    Registration.AccountSendForgottonPassword(Me.txtAccountEmail.Text.Trim)
                    MessageBox.Show("Account password sent to " & Me.txtAccountEmail.Text.Trim & ".", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Account does not exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txtAccountEmail.Focus()
                End If
            Else
                MessageBox.Show("Please enter a valid email address.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtAccountEmail.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(Me.txtAccountEmail.Text.Trim & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LogError.Write(ex, "llForgotPassword_LinkClicked")
        End Try


    End Sub

    ''' <summary>
    ''' The "enter details" hint stays visible until the contact is non-empty and the email is
    ''' valid. The non-short-circuit And means ChkValidEmail always runs.
    ''' </summary>
    Private Sub txtContact_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContact.TextChanged
        lblEnter.Visible = Not (txtContact.Text.Length > 0 And ChkValidEmail(txtemail.Text.Trim, 255, True))
    End Sub

    ''' <summary>
    ''' Uses the same expression as the contact handler, so a change in either box updates the hint.
    ''' </summary>
    Private Sub txtemail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtemail.TextChanged
        lblEnter.Visible = Not (txtContact.Text.Length > 0 And ChkValidEmail(txtemail.Text.Trim, 255, True))
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/")
    End Sub
End Class
