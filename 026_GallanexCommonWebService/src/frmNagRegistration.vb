' A trial-and-login dialog that either registers an evaluation copy or signs an existing customer
' into their account before a license key is activated. RefreshGUI redraws the form from the first
' row of Registration.RegTable and the remaining grace days, and it runs on load, when the trial
' option changes and after a trial extension. UiBtnOK_Click does the main work: it takes one path
' for trial registration and another for account login. Each outcome is written to the shared
' ProductMode field before the form closes. Closing the window any other way routes through the
' same OK handler once, guarded by isclosing.
Imports System.Drawing.Bitmap
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.Cursors
Imports Microsoft.Win32
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Net
Imports Janus.Windows.GridEX
Imports System.Text.RegularExpressions
Imports System.Globalization

Public Class frmNagRegistration
    ''' <summary>
    ''' Shared outcome of the dialog (live, trial, trial expired or server error), set by
    ''' UiBtnOK_Click; it is also read there, where LiveMode makes the trial path exit at once.
    ''' </summary>
    Public Shared ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode
    ''' <summary>
    ''' Supplies product name, version, grace days and the one-row RegTable that every method here
    ''' reads or writes through Rows(0), so that row must exist before the form loads.
    ''' </summary>
    Private Registration As Registration

    ''' <summary>
    ''' Host application object, used late-bound for user counts and product details; when it is
    ''' Nothing those values are sent as empty strings.
    ''' </summary>
    Dim ACTAPP As Object
    ''' <summary>
    ''' ShowActivatePanel is accepted but not read by the code shown here.
    ''' </summary>
    Public Sub New(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean, ByVal Registration As Registration)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.ACTAPP = ACTAPP
        Me.Registration = Registration
        'Add any initialization after the InitializeComponent() call
        Try
            ' Only the trial radio is wired, so switching the trial option on or off redraws the
            ' panels through RefreshGUI.
            AddHandler radAccountTrial.CheckedChanged, AddressOf radAccountCreate_CheckedChanged
        Catch ex As Exception
            LogError.Write(ex, "New")
        End Try
    End Sub


    Private Sub radAccountCreate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshGUI()
    End Sub
    Private Sub frmNag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshGUI()
    End Sub
    Sub RefreshGUI()
        Try

            ' The trial and existing-account panels are mutually exclusive: whichever is enabled
            ' gets the single border and the other loses it.
            pnlTrial.Enabled = radAccountTrial.Checked
            pnlExisiting.Enabled = Not radAccountTrial.Checked
            pnlExisiting.BorderStyle = If(pnlExisiting.Enabled = False, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            pnlTrial.BorderStyle = If(pnlExisiting.Enabled = False, Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
            llForgotPassword.Visible = Not radAccountTrial.Checked

            ' The same OK button serves both paths, so its caption and the header follow the
            ' selected option.
            UiBtnOK.Text = IIf(radAccountTrial.Checked, "Continue", "Log In")
            lblHeader.Text = IIf(radAccountTrial.Checked, "Continue evaluating in trial mode", "Login to your existing account")

            Me.lblProductNameHeader.Text = Registration.ProductNameAddon
            Me.lblImpactVersion.Text = "Version " & Registration.ProductVersionAddon

            Dim Remaining As Integer = Registration.GraceDaysRemainingAddon
            ' The bar is scaled to a 30-day trial: for a 300-pixel bar and 12 remaining days, 300
            ' / 30 * 12 = 120, and the Double result is converted to the Integer width.
            pnlProgressBarAmount.Width = Me.pnlProgressBar.Width / 30 * Remaining

            Me.Text = Registration.ProductNameAddon & " " & Remaining.ToString & " days remain in the trial."
            lblRemaining.Text = Remaining.ToString & " days remain in the trial."
            ' Zero days marks the trial expired, tints the bar red and offers the extend button.
            If Remaining = 0 Then
                lblRemaining.Text = "  trial expired"
                lblRemaining2.Text = lblRemaining.Text
                pnlProgressBar.BackColor = Color.FromArgb(255, 128, 128)
                uibtnExtendTrial.Visible = True
                uibtnExtendTrial.Enabled = True
            Else
                lblRemaining.Text = "  " & Remaining.ToString & " days remain in the trial."
                lblRemaining2.Text = lblRemaining.Text
                ' With fewer than 5 days left, the extend button appears early; from 5 days up it
                ' is hidden.
                If Remaining < 5 Then
                    uibtnExtendTrial.Visible = True
                    uibtnExtendTrial.Enabled = True
                Else
                    uibtnExtendTrial.Visible = False
                End If
            End If
            ' RefreshGUI runs many times, so each handler is removed before it is added again;
            ' without the RemoveHandler, every refresh would stack another handler and one click
            ' would run the extension repeatedly.
            If uibtnExtendTrial.Visible = True Then
                RemoveHandler pnlProgressBar.Click, AddressOf uibtnExtendTrial_Click
                AddHandler pnlProgressBar.Click, AddressOf uibtnExtendTrial_Click
                RemoveHandler lblRemaining.Click, AddressOf uibtnExtendTrial_Click
                AddHandler lblRemaining.Click, AddressOf uibtnExtendTrial_Click
                RemoveHandler lblRemaining2.Click, AddressOf uibtnExtendTrial_Click
                AddHandler lblRemaining2.Click, AddressOf uibtnExtendTrial_Click
            End If

            ' An empty stored email means no trial was registered yet, so the fields are filled
            ' from the host contact record; otherwise the saved trial row is shown as it was last
            ' written by UpdateTrialRecord.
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
            ' Any failure while drawing, such as a missing row, is shown to the user rather than
            ' logged.
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reachability test: true only when a GET to the vendor site returns status 200. GetResponse
    ''' throws for error statuses and network failures, and both catch blocks turn that into False.
    ''' The Finally block closes the response on every path.
    ''' </summary>
    Public Shared Function GotInternet() As Boolean
        Dim webReq As HttpWebRequest
        Dim webResp As HttpWebResponse = Nothing

        Try
            webReq = WebRequest.Create("http://www.vendor.example")
            webResp = webReq.GetResponse()
            ' The response is already in hand, so aborting the request only releases it; the
            ' status check that follows still works.
            webReq.Abort()
            If webResp.StatusCode = HttpStatusCode.OK Then
                Return True
            End If
        Catch weberr As WebException
            Return False
        Catch ex As Exception
            Return False
        Finally
            If webResp IsNot Nothing Then webResp.Close()
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Also hooked to the progress bar and both remaining-days labels by RefreshGUI when the button
    ''' is visible.
    ''' </summary>
    Private Sub uibtnExtendTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnExtendTrial.Click
        Try
            ' An empty install ID stops here with a message, before ExtendTrial is ever called.
            If Registration.RegTable.Rows(0).Item(Registration.RegTable.InstallIDColumn.ColumnName).ToString = String.Empty Then
                MessageBox.Show("Local issue extending your trial. Please contact support@vendor.example" & vbCr & vbCr & "The current install code could not be found. ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' ExtendTrial's result picks the reaction: -1 means the code was rejected, 0 leaves
            ' the form unchanged without a message, and 1 redraws so the new day count and bar
            ' show before the confirmation.
            Select Case Registration.ExtendTrial(Registration.RegTable.Rows(0).Item(Registration.RegTable.InstallIDColumn.ColumnName).ToString)
                Case -1
                    MessageBox.Show("Extension code NOT correct." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 0
                Case 1
                    RefreshGUI()
                    MessageBox.Show("Congratulations. Your trial has been extended." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "uibtnExtendTrial_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Guards FormClosing against re-entry: UiBtnOK_Click calls Me.Close, which raises FormClosing
    ''' again.
    ''' </summary>
    Private isclosing As Boolean = False
    ''' <summary>
    ''' Closing the window counts as pressing OK, but only once. After any OK click the flag is
    ''' already set, so later closes pass straight through.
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
    ''' Handles both the OK and the log-in buttons. Each early Exit Sub leaves the form open for the
    ''' user to correct input; only the branches that call Me.Close finish the dialog.
    ''' </summary>
    Private Sub UiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click, UiBtnLogIn.Click
        Cursor.Current = Cursors.WaitCursor
        ' Set first so the Me.Close calls below do not loop back into this handler through
        ' FormClosing.
        isclosing = True
        Try

            'verify email and contact
            If radAccountTrial.Checked Then
                ' Already licensed, so there is nothing to register and the form is left as it is.
                If ProductMode = GallanexEnumorators.ProductMode.LiveMode Then Exit Sub
                ' Any remaining-day count below 1 ends the dialog as TrialExpired, before any
                ' server contact.
                If Registration.GraceDaysRemainingAddon < 1 Then
                    MessageBox.Show("The trial period has expired." & vbCr & vbCr & "Please contact Gallanex Computing to purchase your software:" & vbCr & "phone: +1 555 010 0100 or http: www.vendor.example.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ProductMode = GallanexEnumorators.ProductMode.TrialExpired
                    Me.Close()
                    Exit Sub
                End If
                ' A trial already registered on this machine is simply continued: the edited
                ' fields are saved locally and no server call is made.
                If Registration.RegTable.Rows(0).Item("Email").ToString <> String.Empty Then
                    ProductMode = GallanexEnumorators.ProductMode.TrialMode
                    UpdateTrialRecord()
                    Me.Close()
                    Exit Sub
                End If
                ' Contact and email are both required. When a host contact record exists, the user
                ' can pull the fields from it, but must press OK again to continue.
                If txtemail.Text.Trim = String.Empty Or txtContact.Text.Trim = String.Empty Then
                    If Me.Registration._cContact IsNot Nothing Then
                        If MessageBox.Show("Contact and email is empty." & vbCr & vbCr & "Use information from My Record?", Registration.ProductNameAddon, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            PopulateFromMyRecord()
                        End If
                    Else
                        MessageBox.Show("Please enter contact and email to register the trial.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Exit Sub
                End If
                ' Three specific addresses are refused with an "already registered" message; the
                ' comparison ignores case and surrounding spaces.
                If txtemail.Text.Trim().ToUpper = "user.one@customer1.example".ToUpper Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                ElseIf txtemail.Text.Trim().ToUpper = "user.one@customer2.example".ToUpper Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                ElseIf txtemail.Text.Trim().ToUpper = "user.one@customer3.example".ToUpper Then
                    MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtemail.Focus()
                    Exit Sub
                End If
                ' Format check only (see ChkValidEmail); a failure highlights the box and keeps
                ' focus there.
                If ChkValidEmail(txtemail.Text.Trim()) = False Then
                    MessageBox.Show("Please enter a valid email address.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtemail.BackColor = System.Drawing.Color.LightYellow
                    txtemail.Focus()
                    Exit Sub
                End If
                Dim TotalLicensedUsers As String = String.Empty
                Dim TotalActiveUsers As String = String.Empty
                ' User counts are optional extras for the registration call; any late-binding
                ' failure leaves them empty and registration still proceeds.
                Try
                    If ACTAPP IsNot Nothing Then
                        TotalLicensedUsers = ACTAPP.ActFramework.Activities.GetAvailUsers.Count.ToString
                        TotalActiveUsers = ACTAPP.ActFramework.GetAllowedUserCount(True).ToString
                    End If
                Catch
                End Try
                'List all assemblies for registration
                Dim sAssemblyList As String = String.Empty
                Try
                    Dim arrFiles() As String
                    ' Builds a "; "-separated list of add-in DLL names from the Plugins folder,
                    ' for example "Foo.dll; Bar.dll; ". A file is kept only if its extension is
                    ' .dll, its name does not start with any listed prefix (case-insensitive) and
                    ' it does not appear in strExclude.
                    arrFiles = System.IO.Directory.GetFiles(Application.StartupPath & "\Plugins\")
                    Dim strElement As Object
                    Dim strN As String = String.Empty
                    Dim strExclude As String = "ACTSPE2005.dll;adxloader64.dll;adxloader.dll;adodb.dll;bcParser.NET.dll;ICSharpCode.SharpZipLib.dll;GroupControls.dll;AccountingLinkConversion.dll;Interop.CDO.dll;Interop.LinkDataWrapperLib.dll;Interop.SHDocVw.dll;LinkDataWrapper.dll;MSHTML.dll;NetworkEnumerator.dll;PdfMetamorphosis.dll;TimeSpan2.dll"
                    For Each strElement In arrFiles
                        strN = strElement.Substring(strElement.LastIndexof("\") + 1)
                        If strN.Substring(0, 4).ToUpper <> "ACT." And _
                            strN.Substring(0, 6).ToUpper <> "JANUS." And _
                            strN.Substring(0, "ActiveDatabaseSoftware.".Length).ToUpper <> "ActiveDatabaseSoftware.".ToUpper And _
                            strN.Substring(0, "ObroVik.".Length).ToUpper <> "ObroVik.".ToUpper And _
                            strN.Substring(0, "CrystalDecisions.".Length).ToUpper <> "CrystalDecisions.".ToUpper And _
                            strN.Substring(0, "DevComponents.".Length).ToUpper <> "DevComponents.".ToUpper And _
                            strN.Substring(0, "DevExpress.".Length).ToUpper <> "DevExpress.".ToUpper And _
                            strN.Substring(0, "Gallanex.".Length).ToUpper <> "Gallanex.".ToUpper And _
                            strN.Substring(0, "Interop.".Length).ToUpper <> "Interop.".ToUpper And _
                            strN.Substring(0, "Microsoft.".Length).ToUpper <> "Microsoft.".ToUpper And _
                            strN.Substring(0, "Keyoti.".Length).ToUpper <> "Keyoti.".ToUpper And _
                            strN.Substring(0, "JANUS.".Length).ToUpper <> "JANUS.".ToUpper And _
                            strN.Substring(strN.LastIndexOf(".")).ToUpper = ".DLL".ToUpper Then
                            ' IndexOf is a case-sensitive substring test against the whole exclude
                            ' string, so a name contained in any listed entry is also skipped.
                            If strExclude.IndexOf(strN) = -1 Then
                                sAssemblyList = sAssemblyList & strN & "; "
                            End If
                        End If
                    Next
                Catch
                End Try
                Try
                    Dim APPVER As String = String.Empty
                    Dim ProductName As String = String.Empty
                    Dim APPText As String = String.Empty
                    Dim PADFileToOpen As String = String.Empty
                    If ACTAPP IsNot Nothing Then
                        APPVER = ACTAPP.ProductVersion
                        ProductName = ACTAPP.ProductName
                        APPText = ACTAPP.Text
                        PADFileToOpen = ACTAPP.PADFileToOpen
                    Else

                    End If
                    ' The country is passed untrimmed, while every other text field is trimmed. A
                    ' True result saves the trial locally and sets TrialMode; False or any
                    ' exception closes the form as ServerError.
                    If Registration.RegisterTrial(Registration.ProductSKUAddon, Registration.ProductVersionAddon, txtContact.Text.Trim(), txtemail.Text.Trim(), txtCompany.Text.Trim(), txtPhone.Text.Trim(), txtAddress.Text.Trim(), txtCity.Text.Trim(), txtState.Text.Trim(), txtPostal.Text.Trim(), txtCountry.Text, APPVER, ProductName, APPText, PADFileToOpen, TotalLicensedUsers, TotalActiveUsers, sAssemblyList, "") Then
                        UpdateTrialRecord()
                        MessageBox.Show("Congratulations. Your trial has been registered." & vbCr & vbCr & "Click OK to continue", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ProductMode = GallanexEnumorators.ProductMode.TrialMode
                        Me.Close()
                    Else
                        ProductMode = GallanexEnumorators.ProductMode.ServerError
                        Me.Close()
                    End If
                Catch ex As Exception
                    ProductMode = GallanexEnumorators.ProductMode.ServerError
                    Me.Close()
                End Try

            Else                        'Registered member
                ' Account path: the email must pass the format check and exist on the server
                ' before the password is sent with it.
                If ChkValidEmail(txtAccountEmail.Text.Trim()) Then
                    If Registration.AccountExists(txtAccountEmail.Text.Trim()) Then
                        Dim dsx As DataSet = Registration.AccountSubscriptionsv8(txtAccountEmail.Text.Trim(), txtAccountPassword.Text.Trim())    'create subscription specific dataset
                        'test if error is returned
                        If dsx.Tables.Contains("error") = True Then
                            MessageBox.Show(CType(dsx.Tables("error").Rows(0)("message"), String), "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' An empty dataset means no subscriptions were found, and nothing further
                        ' is shown.
                        If dsx.Tables.Count = 0 Then
                            'no records found
                        Else
                            Dim frmkey As New frmAccountLookup(Registration, dsx, txtAccountEmail.Text, txtAccountPassword.Text)
                            If frmkey.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' The key chosen in the lookup is handed to the activation dialog
                                ' through TempSerialNumber, which LnkRegister_LinkClicked clears
                                ' afterwards.
                                Me.TempSerialNumber = frmkey.SerialNumber
                                LnkRegister_LinkClicked(Nothing, Nothing)
                            End If
                        End If
                    Else
                        MessageBox.Show("Account does not exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Please enter a valid email address.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uibtnExtendTrial_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Copies name, email, company, phone and address from the host contact record into the trial
    ''' fields; the reseller box is left as it is.
    ''' </summary>
    Private Sub PopulateFromMyRecord()
        'populate GUI from my record
        Try
            ' Without a host contact, the fields keep their current text.
            If Me.Registration._cContact IsNot Nothing Then
                txtContact.Text = Me.Registration._cContact.Fields("TBL_CONTACT.FULLNAME", True)
                txtemail.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                txtCompany.Text = Me.Registration._cContact.Fields("TBL_CONTACT.COMPANYNAME", True)
                txtPhone.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True)
                txtAddress.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_LINE1", True)

                txtCity.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_CITY", True)
                txtState.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_STATE", True)
                txtPostal.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                txtCountry.Text = Me.Registration._cContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateFromMyRecord")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the trial text boxes back into the single RegTable row and persists it. The reseller
    ''' ID is always stored empty, whatever was typed or looked up.
    ''' </summary>
    Private Sub UpdateTrialRecord()
        Try
            Registration.RegTable.Rows(0).Item(Registration.RegTable.ContactColumn.ColumnName) = txtContact.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.EmailColumn.ColumnName) = txtemail.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CompanyColumn.ColumnName) = txtCompany.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.PhoneColumn.ColumnName) = txtPhone.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.AddressColumn.ColumnName) = txtAddress.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CityColumn.ColumnName) = txtCity.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.StateColumn.ColumnName) = txtState.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.PostalCodeColumn.ColumnName) = txtPostal.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.CountryColumn.ColumnName) = txtCountry.Text
            Registration.RegTable.Rows(0).Item(Registration.RegTable.resellerIDColumn.ColumnName) = ""
            Registration.SaveTrialRecord()

        Catch ex As Exception
            LogError.Write(ex, "SaveTrialRecord")
        End Try
    End Sub


    Public Function ChkValidEmail(ByVal Value As String, Optional ByVal MaxLength As Integer = 255, Optional ByVal IsRequired As Boolean = True) As Boolean
        'This check works with levels of sub-domains

        ' Check for missing required values.
        If Value Is Nothing OrElse Value.Length = 0 Then
            ' An empty or missing value is valid only when IsRequired is False.
            Return Not IsRequired
        End If

        ' Check for excessive length.
        If Value.Length > MaxLength Then
            Return False
        End If

        ' Check for invalid characters in the string.
        If Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then
            Return False
        End If

        ' Make sure the basic structure is: x@x.x
        ' -----------------------------------
        ' Check if the '@' symbol is missing, located first, or located too close to the end.
        Dim intCharLoc As Integer = Value.IndexOf("@"c)
        ' The @ must not be first and must have at least three characters after it: with length 5,
        ' a position of 2 or more is rejected.
        If intCharLoc <= 0 Or intCharLoc >= Value.Length - 3 Then
            Return False
        End If

        ' Check if there is more than one '@' symbol located in the string.
        If Value.IndexOf("@"c, intCharLoc + 1) >= 0 Then
            Return False
        End If

        ' Check if the last period is missing or located right after the '@' symbol or before it.
        intCharLoc = Value.LastIndexOf("."c)
        ' The last dot must come at least two positions after the @, which leaves room for one
        ' domain character before it.
        If intCharLoc < 0 Or intCharLoc <= (Value.IndexOf("@"c) + 1) Then
            Return False
        End If

        Return True
        ' If we get to this point,the overall structure of the email is good.
    End Function


    ''' <summary>
    ''' Not wired with a Handles clause here, so it runs only if attached elsewhere.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/Support.aspx")
    End Sub

    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/FeatureRequest.aspx")
    End Sub

    ''' <summary>
    ''' The resource name is the given name with the namespace prefix "Gallanex.Common.WebService."
    ''' in front. Returns Nothing when no such resource exists.
    ''' </summary>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Try
            Dim strOut As String = String.Empty
            strOut = "Gallanex.Common.WebService." & strName
            ' The stream is not disposed because a Bitmap built from a stream needs that stream
            ' for its whole lifetime.
            Dim resStream As Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strOut)
            If resStream IsNot Nothing Then
                Return New Bitmap(resStream)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Call System.Diagnostics.Process.Start("http://vendor.example/")
    End Sub

    ''' <summary>
    ''' Also called directly after an account lookup and after the subscription purchase link. The
    ''' activation dialog receives the current trial email and contact plus any preselected serial
    ''' number. OK from it closes this form as well.
    ''' </summary>
    Private Sub LnkRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkPurchased.LinkClicked
        Try
            Dim objForm As New frmKeyActivate(txtemail.Text, txtContact.Text, Registration, True, TempSerialNumber)
            If objForm.ShowDialog() = DialogResult.OK Then
                Me.Close()
            End If
            ' Cleared even when activation is cancelled, so a later manual click starts without a
            ' preselected key.
            TempSerialNumber = String.Empty
        Catch ex As Exception
            ' Any exception from the activation dialog is reported as a file-access problem,
            ' together with the path of the registration table.
            MessageBox.Show(Registration.ProductNameAddon & " error: Drive or directory access denied." & vbCr & _
                            "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
                            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & _
                            "Roaming Profile path= " & Registration.RegTableNameAndPath, Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub LnkBuyLicense_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkBuyLicense.LinkClicked

        Dim objForm As RegistryKey
        Dim sSubKeyValue As String = "Software\Gallanex Impact\"
        ' Maps the plugin mode to its registry subkey under LocalMachine; modes not listed fall
        ' back to the same subkey as ImpactMode.
        Select Case Registration.PluginMode
            Case GallanexEnumorators.PluginMode.CalendarMode
                sSubKeyValue = "Software\Gallanex Calendar\"
            Case GallanexEnumorators.PluginMode.CompanyListMode
                sSubKeyValue = "Software\Gallanex CompanyList\"
            Case GallanexEnumorators.PluginMode.ContactListMode
                sSubKeyValue = "Software\Gallanex ContactList\"
            Case GallanexEnumorators.PluginMode.CreateMultipleActivitiesMode
                sSubKeyValue = "Software\Gallanex CreateMultipleActivities\"
            Case GallanexEnumorators.PluginMode.DashBoardMode
                sSubKeyValue = "Software\Gallanex DashBoard\"
            Case GallanexEnumorators.PluginMode.ExporterMode
                sSubKeyValue = "Software\Gallanex Exporter\"
            Case GallanexEnumorators.PluginMode.GroupListMode
                sSubKeyValue = "Software\Gallanex GroupList\"
            Case GallanexEnumorators.PluginMode.HistoryListMode
                sSubKeyValue = "Software\Gallanex HistoryList\"
            Case GallanexEnumorators.PluginMode.ImpactMode
                sSubKeyValue = "Software\Gallanex Impact\"
            Case GallanexEnumorators.PluginMode.NoteListMode
                sSubKeyValue = "Software\Gallanex NoteList\"
            Case GallanexEnumorators.PluginMode.OpportunityListMode
                sSubKeyValue = "Software\Gallanex OpportunityList\"
            Case GallanexEnumorators.PluginMode.ReportDesignerMode
                sSubKeyValue = "Software\Gallanex ReportDesigner\"
            Case GallanexEnumorators.PluginMode.ReportRuntimeMode
                sSubKeyValue = "Software\Gallanex ReportRuntime\"
            Case GallanexEnumorators.PluginMode.SmartNotesMode
                sSubKeyValue = "Software\Gallanex SmartNotes\"
            Case GallanexEnumorators.PluginMode.TabIndicatorMode
                sSubKeyValue = "Software\Gallanex TabIndicator\"
            Case GallanexEnumorators.PluginMode.TablesMode
                sSubKeyValue = "Software\Gallanex Tables\"
            Case GallanexEnumorators.PluginMode.TablesWebMode
                sSubKeyValue = "Software\Gallanex TablesWeb\"
            Case GallanexEnumorators.PluginMode.TaskListMode
                sSubKeyValue = "Software\Gallanex TaskList\"
            Case GallanexEnumorators.PluginMode.TrackOptMode
                sSubKeyValue = "Software\Gallanex Activities\"
            Case Else
                sSubKeyValue = "Software\Gallanex Impact\"
        End Select

        objForm = Registry.LocalMachine.OpenSubKey(sSubKeyValue, False)
        ' The purchase page opened is the same for every plugin mode.
        Dim strURL As String = "http://www.vendor.example/item.aspx?sku=DCIMP80&Action=Add"
        Process.Start(strURL)


    End Sub

    Private Sub LnkBuySubscription_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkBuySubscription.LinkClicked
        Dim strURL As String = "http://www.vendor.example/item.aspx?sku=DCIMP80Y&Action=Add"
        Process.Start(strURL)
        ' After opening the subscription purchase page, the key activation dialog opens straight
        ' away so a key can be entered.
        LnkRegister_LinkClicked(sender, e)

    End Sub
    ''' <summary>
    ''' Filled by the account lookup in UiBtnOK_Click and consumed, then cleared, by
    ''' LnkRegister_LinkClicked.
    ''' </summary>
    Private TempSerialNumber As String = "" 'a place holder for key selected from frmaccountlookup
    Private Sub linkReselerLookup_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkReselerLookup.LinkClicked
        Try
            Dim frm As New frmResellerLookup(Me.Registration, txtResellerID.Text)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The lookup form's email value becomes the reseller ID shown; UpdateTrialRecord
                ' still stores the reseller as empty.
                txtResellerID.Text = frm.email
            End If

        Catch ex As Exception
            LogError.Write(ex, "linkReselerLookup_LinkClicked")
        End Try
    End Sub

    Private Sub llForgotPassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llForgotPassword.LinkClicked
        Try
            ' Validation runs on the untrimmed text, so leading or trailing spaces fail the
            ' character check. The existence check and the send use the trimmed address.
            If ChkValidEmail(txtAccountEmail.Text) Then
                If Registration.AccountExists(txtAccountEmail.Text.Trim()) Then
                    Registration.AccountSendForgottonPassword(txtAccountEmail.Text.Trim())
                    MessageBox.Show("Account password sent to " & txtAccountEmail.Text.Trim() & ".", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Account does not exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtAccountEmail.Focus()
                End If
            Else
                MessageBox.Show("Please enter a valid email address.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAccountEmail.Focus()
            End If
        Catch ex As Exception
            ' Any failure is both shown with the entered address and logged.
            MessageBox.Show(txtAccountEmail.Text.Trim() & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LogError.Write(ex, "llForgotPassword_LinkClicked")
        End Try
    End Sub
End Class
