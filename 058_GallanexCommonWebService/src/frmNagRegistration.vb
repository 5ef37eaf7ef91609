' Drives a trial and registration reminder dialog for a host add-in: the caller passes a
' Registration object and an optional late-bound host application object, and the dialog reports
' the outcome through the shared ProductMode field before it closes. On load, RefreshGUI shows the
' remaining grace days and either fills the contact fields from the stored registration row or
' from the host's own contact record. The OK button first tries serial-number activation and then
' falls through to trial handling. Trial handling checks expiry, validates the email, and gathers
' host details and installed plugin DLL names. It then calls Registration.RegisterTrial and maps
' the result to a ProductMode value.
#Region "Imports"
Imports System.IO
Imports System.Net
#End Region

Public Class frmNagRegistration
    ''' <summary>
    ''' Result of the dialog, read by callers after it closes; being Shared, one value is used by
    ''' all instances, and the last handler that assigns it decides it.
    ''' </summary>
    Public Shared ProductMode As Utilities.GallanexEnumorators.ProductMode
    Dim Registration As Registration

    ''' <summary>
    ''' Host application object used late-bound, so its members are resolved at run time; it may be
    ''' Nothing, and every use of it is guarded for that.
    ''' </summary>
    Dim ACTAPP As Object
    ''' <summary>
    ''' Registration must be assigned before Load runs, because RefreshGUI reads it at once; passing
    ''' False for ShowActivatePanel hides the serial activation panel, while True leaves the
    ''' designer's visibility unchanged.
    ''' </summary>
    Public Sub New(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean, ByVal Registration As Registration)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent()


        Me.ACTAPP = ACTAPP
        If Not ShowActivatePanel Then pnlActivate.Visible = ShowActivatePanel
        Me.Registration = Registration
    End Sub 'New

    Private Sub frmNag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RefreshGUI()

    End Sub

    ''' <summary>
    ''' Rows(0) of RegTable must exist, since both branches read it. For example, 3 grace days shows
    ''' the enabled extend button; 0 days also clears and disables the reseller box. The email test
    ''' runs last, so an empty stored email relabels OK to "Register Trial" even after the 0-day
    ''' case set "&amp;OK".
    ''' </summary>
    Public Sub RefreshGUI()

        lblProductNameHeader.Text = Registration.ProductNameAddon
        lblImpactVersion.Text = "Version " & Registration.ProductVersionAddon

        Dim GraceDaysLeft As Integer = Registration.GraceDaysRemainingAddon

        ' The grace day count is used directly as the progress value, so it has to fall within the
        ' bar's Minimum and Maximum.
        ProgressBar1.Value = GraceDaysLeft
        Me.Text = Registration.ProductNameAddon & " " & GraceDaysLeft.ToString & " day(s) remaining in the trial period."
        lblRemaining.Text = GraceDaysLeft.ToString & " day(s) remaining in the trial period."
        If GraceDaysLeft = 0 Then
            txtResellerID.Text = "" : txtResellerID.Enabled = False
            uibtnExtendTrial.Visible = True
            uibtnExtendTrial.Enabled = True
            UiBtnOK.Text = "&OK"
        ElseIf GraceDaysLeft < 5 Then
            uibtnExtendTrial.Visible = True
            uibtnExtendTrial.Enabled = True
        Else
            uibtnExtendTrial.Visible = False
        End If
        ' An empty stored email means no trial has been registered yet, so the fields are
        ' pre-filled from the host contact record instead of the saved row.
        If Registration.RegTable.Rows(0)("Email") = String.Empty Then
            PopulateFromMyRecord()
            UiBtnOK.Text = "Register Trial"
        Else
            txtContact.Text = Registration.RegTable.Rows(0)("Contact")
            txtemail.Text = Registration.RegTable.Rows(0)("Email")
            txtCompany.Text = Registration.RegTable.Rows(0)("Company")
            txtPhone.Text = Registration.RegTable.Rows(0)("Phone")
            txtAddress.Text = Registration.RegTable.Rows(0)("Address")
            txtCity.Text = Registration.RegTable.Rows(0)("City")
            txtState.Text = Registration.RegTable.Rows(0)("State")
            txtPostal.Text = Registration.RegTable.Rows(0)("PostalCode")
            txtCountry.Text = Registration.RegTable.Rows(0)("Country")
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the GET request gets an HTTP 200 reply. Any exception gives False,
    ''' and a reply with another status leaves the Using block and reaches the end of the function,
    ''' which returns the default False.
    ''' </summary>
    Public Shared Function GotInternet() As Boolean
        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create("http://www.softwarevendor.example"), HttpWebRequest)
            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                request.Abort()
                If (response.StatusCode = HttpStatusCode.OK) Then
                    Return True
                End If
            End Using
        Catch ex As WebException
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub uibtnExtendTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnExtendTrial.Click

        ' ExtendTrial reports -1 for a rejected code, 0 for an attempt that did nothing, and 1 for
        ' success; any other value falls through with no message.
        Select Case Registration.ExtendTrial
            Case -1
                MessageBox.Show("Extension code NOT correct." & vbCrLf & vbCrLf, "Extend Trial", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 0 'Do nothing here, Extend May have failes (throttle tiem, connectivity, ...)
            Case 1
                ' The grid is refreshed before the message so the new day count and button state
                ' are already shown.
                RefreshGUI()
                MessageBox.Show("Congratulations. Your trial has been extended." & vbCrLf & vbCrLf, "Extend Trial", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

    End Sub

    ''' <summary>
    ''' Does nothing when the serial box is blank, which lets UiBtnOK_Click call it unconditionally.
    ''' Contact and email are both required before the serial is sent; a False result from
    ''' RegisterSerialNumber leaves the form open with no message here.
    ''' </summary>
    Private Sub uibtnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnRegister.Click
        Try
            If txtSerialNumber.Text.Trim <> String.Empty Then

                If txtContact.Text.Trim = String.Empty Then MessageBox.Show("Please enter your 'Contact' name before activating.", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information) : txtContact.Focus() : Exit Sub
                If txtemail.Text.Trim = String.Empty Then MessageBox.Show("Please enter your 'email' address before activating.", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information) : txtemail.Focus() : Exit Sub
                Cursor.Current = Cursors.WaitCursor

                If Registration.RegisterSerialNumber(txtContact.Text.Trim, txtemail.Text.Trim, txtSerialNumber.Text.Trim) Then
                    ProductMode = Utilities.GallanexEnumorators.ProductMode.RegisteredForChargeMode
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Every exception from the activation attempt is shown with the same file-access
            ' guidance, including the path of the registration table, so the user can find the
            ' profile folder in use.
            MessageBox.Show(Registration.ProductNameAddon & " error: Drive or directory access denied." & _
                            vbCr & "Could not create the files to complete the installation. To resolve:" & _
                            vbCr & vbCr & _
                            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " & _
                            "If you are already the administrator please right-click on the ACT! shortcut " & _
                            "and select 'Run as administrator'" & vbCr & _
                            vbCr & "Roaming Profile path= " & Registration.RegTableNameAndPath, _
                            Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs serial activation first, so a filled serial box is tried before any trial logic, and
    ''' then applies the trial rules below.
    ''' </summary>
    Private Sub UiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click
        Cursor.Current = Cursors.WaitCursor 'Hour glass

        uibtnRegister_Click(sender, e)

        Cursor.Current = Cursors.WaitCursor 'Hour glass


        ' Zero or negative grace days end the dialog as expired, whatever was typed.
        If Registration.GraceDaysRemainingAddon < 1 Then
            MessageBox.Show("The trial period has expired." & vbCr & vbCr & "Please contact Gallanex Computing to purchase your software:" & _
                                vbCr & "phone: +1 555 010 0100 or http: www.softwarevendor.example.", Registration.ProductNameAddon, _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ProductMode = Utilities.GallanexEnumorators.ProductMode.TrialPeriodExpired
            Me.Close()
            Exit Sub
        End If


        ' A stored email means the trial is already registered, so the form just closes in trial
        ' mode without sending anything.
        If Registration.RegTable.Rows(0)("Email") <> String.Empty Then
            ProductMode = Utilities.GallanexEnumorators.ProductMode.TrialMode
            Me.Close()
        Else
            ' Both contact and email are required; the user is offered the host record only when a
            ' contact object exists. In either case the handler stops so the user can press OK
            ' again.
            If txtemail.Text.Trim = String.Empty Or txtContact.Text.Trim = String.Empty Then
                If Not Registration._cContact Is Nothing Then
                    If MessageBox.Show("Contact and email is empty." & vbCr & vbCr & "Use information from My Record?", Registration.ProductNameAddon, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        PopulateFromMyRecord()
                    End If
                Else
                    MessageBox.Show("Please enter contact and email to register the trial.", Registration.ProductNameAddon, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Exit Sub
            End If
            ' These three checks refuse specific addresses, compared case-insensitively after
            ' trimming, and return focus to the email box.
            If txtemail.Text.Trim.ToUpper = "owner@giftshop.example".ToUpper Then
                MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error) : txtemail.Focus() : Exit Sub
            End If
            If txtemail.Text.Trim.ToUpper = "owner@techfirm.example".ToUpper Then
                MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error) : txtemail.Focus() : Exit Sub
            End If
            If txtemail.Text.Trim.ToUpper = "owner@techfirm-mail.example".ToUpper Then
                MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error) : txtemail.Focus() : Exit Sub
            End If

            ' Yellow marks the email box as the field to correct.
            If Not ChkValidEmail(txtemail.Text.Trim) Then
                MessageBox.Show("Please enter a valid email address.", Registration.ProductNameAddon, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtemail.BackColor = Color.LightYellow
                txtemail.Focus()
                Exit Sub
            End If
            Dim ActiveUserCount As String = String.Empty
            Dim AllowedUserCount As String = String.Empty

            ' Any failure while reading user counts from the host is ignored, leaving the counts
            ' as empty strings in the registration call.
            Try
                If ACTAPP IsNot Nothing Then
                    ActiveUserCount = ACTAPP.ActFramework.Activities.GetAvailUsers.Count.ToString

                    'Returns the number of licensed users 
                    AllowedUserCount = ACTAPP.ActFramework.GetAllowedUserCount(True).ToString
                End If
            Catch ex As Exception
            End Try
            Dim Plugins As String = String.Empty

            'An example of how to get a list of .dll files installed.
            Try
                ' Lists every file in the Plugins folder under the application startup path; if
                ' the folder is missing, the exception is swallowed and Plugins stays empty.
                Dim dirs As System.Collections.IEnumerator = System.IO.Directory.GetFiles(Windows.Forms.Application.StartupPath & "\Plugins\").GetEnumerator()
                Dim Create As String = String.Empty
                Const LookupList As String = "AccountingLinkConversion.dll;Interop.CDO.dll;Interop.LinkDataWrapperLib.dll;Interop.SHDocVw.dll;LinkDataWrapper.dll;MSHTML.dll"
                While dirs.MoveNext
                    Create = dirs.Current.Substring(dirs.Current.LastIndexOf("\") + 1)
                    ' For example, "Reports.dll" passes, since it has no "ACT." or "JANUS."
                    ' prefix, ends in ".DLL" and is not in LookupList, and it is added as
                    ' "Reports.dll; ". The LookupList test is a case-sensitive substring search.
                    ' An exception here ends the loop, and the names gathered so far are kept.
                    If Not Create.Substring(0, 4).ToUpper = "ACT." And Not Create.Substring(0, 6).ToUpper = "JANUS." And Create.Substring(Create.LastIndexOf(".")).ToUpper = ".DLL" AndAlso LookupList.IndexOf(Create) = -1 Then 'Only add the dll files
                        Plugins = Plugins & Create & "; "
                    End If
                End While
            Catch ex As Exception
            End Try
            Try
                Dim ActProductVersion As String = String.Empty
                Dim ACTProductName As String = String.Empty
                Dim ACTText As String = String.Empty
                Dim ACTPADFileToOpen As String = String.Empty

                ' Host details stay empty strings when no host object was passed.
                If ACTAPP IsNot Nothing Then
                    ActProductVersion = CStr(ACTAPP.ProductVersion)
                    ACTProductName = CStr(ACTAPP.ProductName)
                    ACTText = CStr(ACTAPP.Text)
                    ACTPADFileToOpen = CStr(ACTAPP.PADFileToOpen)
                End If
                ' The boolean result picks TrialMode or TrialRegistrationFailed; an exception from
                ' this call or the message box is treated as a failure, and the form closes in
                ' every case.
                If Registration.RegisterTrial(Registration.ProductSKUAddon, Registration.ProductVersionAddon, _
                                           txtContact.Text.Trim, _
                                           txtemail.Text.Trim, _
                                           txtCompany.Text.Trim, _
                                           txtPhone.Text.Trim, _
                                           txtAddress.Text.Trim, _
                                           txtCity.Text.Trim, _
                                           txtState.Text.Trim, _
                                           txtPostal.Text.Trim, _
                                           txtCountry.Text, _
                                           ActProductVersion, _
                                           ACTProductName, _
                                           ACTText, _
                                           ACTPADFileToOpen, _
                                           ActiveUserCount, _
                                           AllowedUserCount, _
                                           Plugins, _
                                           txtTrackCode.Text.Trim, _
                                           txtResellerID.Text.Trim) Then
                    MessageBox.Show("Congratulations. Your trial has been registered." & vbCr & vbCr & "Click OK to continue", Registration.ProductNameAddon, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ProductMode = Utilities.GallanexEnumorators.ProductMode.TrialMode
                    Me.Close()
                Else
                    ProductMode = Utilities.GallanexEnumorators.ProductMode.TrialRegistrationFailed
                    Me.Close()
                End If
            Catch ex As Exception
                ProductMode = Utilities.GallanexEnumorators.ProductMode.TrialRegistrationFailed
                Me.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the host contact's business fields into the form by table column name. A failure is
    ''' logged, and fields set before the failing read keep their new values.
    ''' </summary>
    Private Sub PopulateFromMyRecord()
        Try
            If Not Registration._cContact Is Nothing Then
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
    ''' Chooses a registry subkey from the plugin mode, with unknown modes using the default path.
    ''' It then opens the purchase page and runs the OK handler, so the dialog still resolves a
    ''' ProductMode.
    ''' </summary>
    Private Sub UiBtnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnBuyNow.Click
        Dim SoftwareRegistryPath As String = "Software\Gallanex Impact\"
        Select Case Registration.PluginMode
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexCalendar : SoftwareRegistryPath = "Software\Gallanex Calendar\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexCompanyList : SoftwareRegistryPath = "Software\Gallanex CompanyList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexContactList : SoftwareRegistryPath = "Software\Gallanex ContactList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexCreateMultipleActivities : SoftwareRegistryPath = "Software\Gallanex CreateMultipleActivities\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexDashBoard : SoftwareRegistryPath = "Software\Gallanex DashBoard\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexExporter : SoftwareRegistryPath = "Software\Gallanex Exporter\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexGroupList : SoftwareRegistryPath = "Software\Gallanex GroupList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexHistoryList : SoftwareRegistryPath = "Software\Gallanex HistoryList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexImpact : SoftwareRegistryPath = "Software\Gallanex Impact\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexNoteList : SoftwareRegistryPath = "Software\Gallanex NoteList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexOpportunityList : SoftwareRegistryPath = "Software\Gallanex OpportunityList\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexReportDesigner : SoftwareRegistryPath = "Software\Gallanex ReportDesigner\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexReportRuntime : SoftwareRegistryPath = "Software\Gallanex ReportRuntime\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexSmartNotes : SoftwareRegistryPath = "Software\Gallanex SmartNotes\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexTabIndicator : SoftwareRegistryPath = "Software\Gallanex TabIndicator\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexTables : SoftwareRegistryPath = "Software\Gallanex Tables\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexTablesWeb : SoftwareRegistryPath = "Software\Gallanex TablesWeb\"
            Case Utilities.GallanexEnumorators.PluginMode.iGallanexTaskList : SoftwareRegistryPath = "Software\Gallanex TaskList\"
            Case Else : SoftwareRegistryPath = "Software\Gallanex Impact\"
        End Select
        ' Opened read-only under LocalMachine; OpenSubKey returns Nothing when the subkey is
        ' absent, which keeps the default purchase URL.
        Dim Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SoftwareRegistryPath, False)
        Dim UrlPurchase As String = "http://www.softwarevendor.example/Purchase.aspx"
        If Not Key Is Nothing Then
            ' When the key exists, its URLPurchase value replaces the default, and a missing value
            ' yields String.Empty.
            UrlPurchase = Key.GetValue("URLPurchase", String.Empty)
        End If

        Process.Start(UrlPurchase)
        UiBtnOK_Click(sender, e) 'Let the program end by using the user name 
    End Sub

    Public Function ChkValidEmail(ByVal Value As String, Optional ByVal MaxLength As Int32 = 255, _
Optional ByVal IsRequired As Boolean = True) As Boolean
        'Default is RequiredField is TRUE

        'Answer: http://www.syncfusion.com/FAQ/WindowsForms/FAQ_c401.aspx#q718q
        Dim AllowedChars As String
        ' Loop counter that the body below does not use.
        Dim i As Int32
        Dim iAroba As Int32
        Dim iDot As Int32

        ' The check if value is required
        If Value Is Nothing OrElse Value.Length = 0 Then Return Not IsRequired

        ' Check lenght
        If Value.Length > MaxLength Then Return False

        ' Characters accepted in the email address
        AllowedChars = "-A-Za-z0-9_@."

        ' Check all chars in the value are allowed
        If Not System.Text.RegularExpressions.Regex.IsMatch(Value, _
       "^[" & AllowedChars & "]+$") Then Return False

        ' Check position for @
        iAroba = Value.IndexOf("@"c)
        ' The @ may not be the first character, and at least three characters must follow it.
        If iAroba <= 0 Or iAroba >= Value.Length - 3 Then Return False

        ' Check multiple @
        If Value.IndexOf("@"c, iAroba + 1) >= 0 Then Return False

        ' Check position for .
        iDot = Value.LastIndexOf("."c)
        ' The last dot must come after the @ with at least one character between them; so
        ' "a.b@cde" fails, because its only dot lies before the @.
        If iDot < 0 Or iDot <= iAroba + 1 Then Return False

        ' At the moment, accept anything else
        Return True

    End Function

    ''' <summary>
    ''' Has no Handles clause, so it only runs if wired to an event somewhere; it opens the support
    ''' page through the shell.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Process.Start("http://www.softwarevendor.example/Support.aspx")
    End Sub

    ''' <summary>
    ''' Also has no Handles clause; it opens the feature request page through the shell.
    ''' </summary>
    Private Sub UiBtnFeatureRequest_Click(ByVal sender As Object, ByVal e As EventArgs)
        Process.Start("http://www.softwarevendor.example/FeatureRequest.aspx")
    End Sub


    ''' <summary>
    ''' Builds the manifest resource name by adding a fixed namespace prefix to strName. It returns
    ''' Nothing when no resource has that exact name and rethrows any other exception to the caller.
    ''' </summary>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Dim fullName As String = String.Empty
        Try
            ' returns an Embedded Image
            fullName = "Gallanex.Common.WebService." & strName
            Dim resStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(fullName)
            If Not resStream Is Nothing Then
                Return New Bitmap(resStream)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opens the vendor home page with the default handler for the link.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://softwarevendor.example/")
    End Sub
End Class
