' Shows the trial dialog for an add-on, driven by a shared Register object that supplies product
' details, remaining grace days and registry keys. On load, RefreshGUI fills the form from
' Register and from stored registration values. If no email is stored yet, it fills it from the
' host's own contact record instead. The buttons hand work to Register: a serial number goes to
' RegisterSerialNumber, a trial extension to ExtendTrial, and a trial sign-up to RegisterTrial
' along with host user counts, plugin file names and host details. Every path that closes the form
' sets the shared ProductMode first.
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Net.WebRequest
Imports System.Net.HttpWebResponse
Imports System.Net.WebException
Imports System.Net.NetworkCredential
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities

Public Class frmNag
    ''' <summary>
    ''' Holds the outcome of the dialog (Registered, Expired, DemoMode or Unregistered). It is
    ''' Shared, so the value outlives the form instance and can be read without one.
    ''' </summary>
    Public Shared ProductMode As Product.Mode
    ''' <summary>
    ''' The host application object passed to the constructor. It is typed as Object, so every
    ''' member used on it is late-bound and resolved at run time. It may be Nothing, which the trial
    ''' sign-up checks before reading host details.
    ''' </summary>
    Private ACTAPP As Object
    Public Sub New(ByVal ACTAPP As Object)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ACTAPP = ACTAPP
    End Sub

#Region "Register.dll code"

    Private Sub frmNag_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshGUI()
    End Sub

    ''' <summary>
    ''' Rebuilds every visible value from Register. It runs on load and again after a successful
    ''' trial extension, so the remaining days, progress bar and button states reflect the new grace
    ''' period.
    ''' </summary>
    Public Sub RefreshGUI()
        'Change the image in pictBoxShot based on the Product SKU
        Dim RemainingDays As Integer
        ' Picks the screenshot by add-on SKU. Several SKUs share one image; for example,
        ' "DCDIT10.R" and "DCDIT10.V" both load "DIT.png". A SKU not listed leaves the picture box
        ' as it was.
        Select Case Register.ProductSKUAddon ' Product
            Case "SNFAUSER001"
                pictBoxShot.Image = GetEmbeddedBitmap("SMT.png")
            Case "DCSNS10"
                pictBoxShot.Image = GetEmbeddedBitmap("SNS.png")
            Case "DCCLP10"
                pictBoxShot.Image = GetEmbeddedBitmap("CLP.png")
            Case "DCCVP10"
                pictBoxShot.Image = GetEmbeddedBitmap("CVP.png")
            Case "DCDIT10"
                pictBoxShot.Image = GetEmbeddedBitmap("DIT.png")
            Case "DCDIT10.R"
                pictBoxShot.Image = GetEmbeddedBitmap("DIT.png")
            Case "DCDIT10.L"
                pictBoxShot.Image = GetEmbeddedBitmap("DIT.png")
            Case "DCDIT10.V"
                pictBoxShot.Image = GetEmbeddedBitmap("DIT.png")
            Case "DCOLP90"
                pictBoxShot.Image = GetEmbeddedBitmap("OLP.png")
            Case "DCOLP10"
                pictBoxShot.Image = GetEmbeddedBitmap("OLP.png")
            Case "DCRAA10"
                pictBoxShot.Image = GetEmbeddedBitmap("RAA.png")
            Case "DCTAP10"
                pictBoxShot.Image = GetEmbeddedBitmap("TAP.png")
            Case "DCTLP10"
                pictBoxShot.Image = GetEmbeddedBitmap("TLP.png")
        End Select
        linkProductName.Text = Register.ProductNameAddon
        LblProductDesciption.Text = Register.ProductDescriptionAddon
        ProductImage.Image = Register.ProductImageAddon
        lblProductVersion.Text = Register.ProductVersionAddon

        ' The same day count drives the progress bar, the window title and the label. The bar's
        ' Minimum and Maximum come from the designer, so the count must lie within them.
        RemainingDays = Register.GraceDaysRemainingAddon()
        ProgressBar1.Value = RemainingDays
        Me.Text = Register.ProductNameAddon & " " & RemainingDays.ToString & _
              " day(s) remaining in the trial period."
        lblRemaining.Text = RemainingDays.ToString & " day(s)"
        ' At 0 days the reseller ID is cleared and locked, and the extension button appears. With
        ' 1 or 2 days the button appears but the reseller field stays editable. With 3 or more
        ' days, such as 5, it is hidden.
        If RemainingDays = 0 Then
            txtResellerID.Text = ""
            txtResellerID.Enabled = False
            uibtnExtendTrial.Visible = True
            UiBtnOK.Text = "&OK"
        ElseIf RemainingDays < 3 Then
            uibtnExtendTrial.Visible = True
        Else
            uibtnExtendTrial.Visible = False
        End If

        ' A stored Email value marks a trial as already registered. When it is missing, the fields
        ' come from the host contact record and the OK caption becomes "Register Trial". This
        ' overrides the "&OK" caption set above for an expired trial.
        If Register._RegKeyReadOnly.GetValue("Email", String.Empty) = String.Empty Then
            PopulateFromMyRecord()
            UiBtnOK.Text = "Register Trial"
        Else
            txtContact.Text = Register._RegKeyReadOnly.GetValue("Contact", String.Empty)
            txtemail.Text = Register._RegKeyReadOnly.GetValue("Email", String.Empty)
            txtCompany.Text = Register._RegKeyReadOnly.GetValue("Company", String.Empty)
            txtPhone.Text = Register._RegKeyReadOnly.GetValue("Phone", String.Empty)
            txtAddress.Text = Register._RegKeyReadOnly.GetValue("Address", String.Empty)
            txtCity.Text = Register._RegKeyReadOnly.GetValue("City", String.Empty)
            txtState.Text = Register._RegKeyReadOnly.GetValue("State", String.Empty)
            txtPostal.Text = Register._RegKeyReadOnly.GetValue("PostalCode", String.Empty)
            txtCountry.Text = Register._RegKeyReadOnly.GetValue("Country", String.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Reports True only when a request to the vendor site returns HTTP 200. GetResponse raises
    ''' WebException for error status codes and network failures, and those, like any other
    ''' exception, yield False.
    ''' </summary>
    Public Shared Function GotInternet() As Boolean
        'Try contacting the company web site
        Try
            Dim objHttpWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.gallanex.example")

            Using objHttpWebResponse As System.Net.HttpWebResponse = objHttpWebRequest.GetResponse

                objHttpWebRequest.Abort()

                If objHttpWebResponse.StatusCode = Net.HttpStatusCode.OK Then
                    GotInternet = True
                End If
            End Using
        Catch objWebException As Net.WebException
            GotInternet = False
        Catch objException As Exception
            GotInternet = False
        End Try
    End Function

    Private Sub uibtnExtendTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnExtendTrial.Click
        ' ExtendTrial returns -1 for a wrong code, 0 when nothing is to be done, and 1 on success.
        ' On success the form is refreshed before the message is shown, so the extended day count
        ' is already visible.
        Select Case Register.ExtendTrial
            Case -1
                MessageBox.Show("Extension code NOT correct." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 0
                'do nothing
            Case 1
                RefreshGUI()
                MessageBox.Show("Congratulations. Your trial has been extended." & vbCrLf & vbCrLf, "Extend Trial", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

    'Registers the product with the entered serial number
    Private Sub uibtnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnRegister.Click
        ' A blank serial number does nothing. This matters because the OK handler always calls
        ' this routine first.
        If Not txtSerialNumber.Text.Trim = String.Empty Then
            ' Without a writable registry key the serial cannot be stored. Instead, a diagnostic
            ' message shows the current-user hive name and the key prefix. Both are read inside a
            ' Try, so a failure leaves them empty and the message still appears.
            If Register._RegKeyWritable Is Nothing Then
                '_RegKeyWritable is Null, typically due to a User access, User credentials or Drive access error during the installation process.
                Dim CurrentUser As String = String.Empty
                Dim FullKey As String = String.Empty
                Try
                    CurrentUser = Microsoft.Win32.Registry.CurrentUser.ToString
                    FullKey = Register.RegisterKeyPrefix.ToString
                Catch ex As Exception
                    'do nothing
                End Try

                MessageBox.Show(Register.ProductNameAddon & " error: Drive or directory access denided." & vbCr & "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & "RegKeyWritable is empty. CurrentUser=" & CurrentUser & " Key=" & FullKey, Register.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                ' Only a True result from RegisterSerialNumber marks the product Registered and
                ' closes the form. On False the form stays open.
                If Register.RegisterSerialNumber(txtContact.Text.Trim, txtemail.Text.Trim, txtSerialNumber.Text.Trim) Then
                    ProductMode = Product.Mode.Registered
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides the product mode when OK is pressed. It first tries the serial number, then checks
    ''' the branches in order. An expired trial wins over everything else. A stored email means the
    ''' trial was registered earlier, so it goes straight to DemoMode. Only after the entered
    ''' contact and email pass the checks below is RegisterTrial called.
    ''' </summary>
    Private Sub UiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click
        'test for serial number here.
        uibtnRegister_Click(sender, e)

        ' Any count below 1 is treated as expired. For example, 0 shows the purchase message and
        ' sets Expired before any field is validated.
        If Register.GraceDaysRemainingAddon < 1 Then
            MessageBox.Show("The trial period has expired." & vbCr & vbCr &
                   "Please contact Gallanex Computing to purchase your software:" & vbCr & "phone: +1 555 010 0100 or http: www.gallanex.example.", Register.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ProductMode = Product.Mode.Expired
            Me.Close()
            Exit Sub
        ElseIf Not Register._RegKeyReadOnly.GetValue("Email", String.Empty) = String.Empty Then
            'We already have an email
            ProductMode = Product.Mode.DemoMode
            Me.Close()
            Exit Sub
        ElseIf txtemail.Text.Trim = String.Empty Or txtContact.Text.Trim = String.Empty Then
            'The email or contact address is empty
            If MessageBox.Show("Contact and email is empty." & vbCr & vbCr &
           "Use information from My Record?", Register.ProductNameAddon, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                'Use information from My Record
                PopulateFromMyRecord()
                ' Returns without registering so the user can review the filled fields and press
                ' OK again. If the user answers No, nothing further happens and the form stays
                ' open.
                Exit Sub

            End If
        ElseIf txtemail.Text.Trim.ToUpper = "someone@firstshop.example".ToUpper Then
            MessageBox.Show("That name and email is already registered." & vbCr & vbCr &
           "Please enter a different name and email. :)", Register.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        ElseIf txtemail.Text.Trim.ToUpper = "someone@secondshop.example".ToUpper Then
            MessageBox.Show("That name and email is already registered." & vbCr & vbCr &
           "Please enter a different name and email. :)", Register.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        ElseIf Not ChkValidEmail(txtemail.Text.Trim) Then
            txtemail.BackColor = Color.LightYellow
            Exit Sub
        Else

            'Get currently used contact count from database
            Dim UserCount As String = String.Empty
            Dim AllowedUserCount As String = String.Empty
            Try
                ' Both counts are read through late-bound calls on the host. If the host lacks
                ' these members or the call fails, they stay empty strings and registration still
                ' goes ahead.
                UserCount = ACTAPP.ActFramework.Activities.GetAvailUsers.Count.ToString
                AllowedUserCount = ACTAPP.ActFramework.GetAllowedUserCount(True).ToString
            Catch ex As Exception
                'do nothing here
            End Try

            'collect list of DLL's in the /plugins/ folder
            Dim Roadblocks As String = String.Empty
            ' Builds a "; "-separated list of third-party DLLs in the host's Plugins folder. Any
            ' exception, such as a missing folder, leaves the list as built so far.
            Try
                Dim dFiles() As String
                ' Place all file names from the Plugins folder into the array.
                dFiles = IO.Directory.GetFiles(Application.StartupPath & "\Plugins\")

                ' Now loop through each file in the directory
                Dim dFile As IEnumerator = dFiles.GetEnumerator
                Dim FileBaseName As String = String.Empty
                ' The exclusion test uses IndexOf on this joined string, so it is a case-sensitive
                ' substring match. A file name appearing anywhere in the string is skipped.
                Dim NoNoForReportTracker As String = _
                "AccountingLinkConversion.dll;Interop.CDO.dll;" & _
                "Interop.LinkDataWrapperLib.dll;Interop.SHDocVw.dll;LinkDataWrapper.dll;MSHTML.dll"
                While dFile.MoveNext
                    ' Takes the text after the last backslash. A file is kept when its name does
                    ' not start with "ACT." or "JANUS." (case-insensitive) and its last extension
                    ' is ".DLL". For example, "Foo.Bar.dll" gives ".dll" and is appended as
                    ' "Foo.Bar.dll; ".
                    FileBaseName = dFile.Current.Substring(dFile.Current.LastIndexof("\") + 1)
                    'exclude files in the ignore file list
                    'include all dll's
                    If Not FileBaseName.Substring(0, 4).ToUpper = "ACT." And Not FileBaseName.Substring(0, 6).ToUpper = "JANUS." And FileBaseName.Substring(FileBaseName.LastIndexOf(".")).ToUpper = ".DLL" AndAlso NoNoForReportTracker.IndexOf(FileBaseName) = -1 Then
                        'skip these file, purchased
                        Roadblocks = Roadblocks & FileBaseName & "; "
                    End If
                End While

            Catch ex As Exception
                'do nothing
            End Try

            'Gather information about the host environment
            Try
                Dim ACTappVersion As String = String.Empty
                Dim ACTappName As String = String.Empty
                Dim ACTappText As String = String.Empty
                Dim ACTappPADFileToOpen As String = String.Empty

                ' Host details are only read when a host object was supplied. Otherwise they go to
                ' RegisterTrial as empty strings.
                If Not ACTAPP Is Nothing Then
                    ACTappVersion = ACTAPP.ProductVersion
                    ACTappName = ACTAPP.ProductName
                    ACTappText = ACTAPP.Text
                    ACTappPADFileToOpen = ACTAPP.PADFileToOpen
                End If

                ' Sends the contact fields, host details, user counts, the plugin list and the
                ' tracking and reseller codes in one call. True means DemoMode; False, or any
                ' exception, means Unregistered, and the form closes either way.
                If Register.RegisterTrial(Register.ProductSKUAddon, Register.ProductVersionAddon, txtContact.Text.Trim, txtemail.Text.Trim, txtCompany.Text.Trim, _
                          txtPhone.Text.Trim, txtAddress.Text.Trim, txtCity.Text.Trim, txtState.Text.Trim, txtPostal.Text.Trim, txtCountry.Text, _
                          ACTappVersion, ACTappName, ACTappText, ACTappPADFileToOpen, _
                          UserCount, AllowedUserCount, Roadblocks, Me.txtTrackCode.Text.Trim, Me.txtResellerID.Text.Trim) Then

                    MessageBox.Show("Congratulations. Your trial has been registered." & vbCr & vbCr &
                                        "Click OK to continue", Register.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ProductMode = Product.Mode.DemoMode
                    Me.Close()
                Else
                    ProductMode = Product.Mode.Unregistered
                    Me.Close()
                End If
            Catch ex As Exception
                ProductMode = Product.Mode.Unregistered
                Me.Close()

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the contact fields from Register's contact record into the form. The first field that
    ''' throws stops the copy and is logged, so the earlier fields keep their new values and the
    ''' later ones keep their old values.
    ''' </summary>
    Private Sub PopulateFromMyRecord()
        'Use information from My Record
        Try
            txtContact.Text = Register._cContact.Fields("TBL_CONTACT.FULLNAME", True)
            txtemail.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
            txtCompany.Text = Register._cContact.Fields("TBL_CONTACT.COMPANYNAME", True)
            txtPhone.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True)
            txtAddress.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_LINE1", True)
            txtCity.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_CITY", True)
            txtState.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_STATE", True)
            txtPostal.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
            txtCountry.Text = Register._cContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateFromMyRecord")
        End Try
        'End Use information from My Record
    End Sub

    ''' <summary>
    ''' Opens the purchase page, then runs the OK handler so the product mode is still decided and
    ''' the form closed as usual.
    ''' </summary>
    Private Sub UiBtnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnBuyNow.Click
        'Get install path for this product, if available
        Dim regPath As String = "Software\" & Register.ProductNameAddon & "\"
        ' The purchase URL is read read-only from HKEY_LOCAL_MACHINE, under a key named after the
        ' product. A missing key or value falls back to the vendor store URL built with the add-on
        ' SKU.
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(regPath, False) 'Read-only access
        Dim URLPurchase As String = String.Empty
        If Not regKey Is Nothing Then
            URLPurchase = regKey.GetValue("URLPurchase", String.Empty)
        End If
        If Not URLPurchase = String.Empty Then


            ' A non-blank reseller ID is appended upper-cased as a Reseller query parameter. For
            ' example, " ab12 " becomes "?Reseller=AB12".
            If Not txtResellerID.Text.Trim = String.Empty Then
                System.Diagnostics.Process.Start(URLPurchase & "?Reseller=" & txtResellerID.Text.Trim.ToUpper)
            Else
                System.Diagnostics.Process.Start(URLPurchase)
            End If


        Else
            System.Diagnostics.Process.Start("http://www.gallanex.example/item.aspx?sku=" & Register._ProductSKUAddon & "&Action=Add")
        End If
        ' Reuses the OK logic, so an expired trial still ends as Expired even after the purchase
        ' page opens.
        UiBtnOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Checks the email with simple rules rather than a full address grammar: length within
    ''' MaxLength, only letters, digits, "-", "_", "@" and ".", exactly one "@", and a "." after the
    ''' character that follows "@". Empty or Nothing passes only when IsRequired is False.
    ''' </summary>
    Public Function ChkValidEmail(ByVal Value As String, Optional ByVal MaxLength As Integer = 255, Optional ByVal IsRequired As Boolean = True) As Boolean
        '-----------------------------------------------------------------
        '   VALIDATES EMAIL
        '-----------------------------------------------------------------
        Dim I As Integer
        Dim K As Integer
        '-----------------------------------------------------------------
        ' check nothing / missing
        If Value Is Nothing OrElse Value.Length = 0 Then Return Not IsRequired
        '-----------------------------------------------------------------
        ' check size
        If Value.Length > MaxLength Then Return False
        '-----------------------------------------------------------------
        ' check for invalid characters
        If Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then Return False
        '-----------------------------------------------------------------
        ' should only have 1 "@", not in 1st or 3 last positions
        I = Value.IndexOf("@"c)
        If I <= 0 Or I >= Value.Length - 3 Then Return False
        If Value.IndexOf("@"c, I + 1) >= 0 Then Return False
        '-----------------------------------------------------------------
        ' should have a "." after the character following the "@"
        K = Value.LastIndexOf("."c)
        If K < 0 Or K <= I + 1 Then Return False
        '-----------------------------------------------------------------
        Return True
    End Function

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.gallanex.example/Support.aspx")
    End Sub

    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.gallanex.example/FeatureRequest.aspx")
    End Sub


    ''' <summary>
    ''' Loads an image embedded in this assembly, using the resource name formed from the fixed
    ''' namespace prefix plus the file name. A name not found returns Nothing, which clears the
    ''' picture box in RefreshGUI.
    ''' </summary>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Try
            Dim strAsset As String = String.Empty

            strAsset = "Gallanex.Common.WebService." & strName
            Dim resStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strAsset)
            If Not resStream Is Nothing Then

                ' The Bitmap is created from the resource stream, which is not disposed here.
                Return New Bitmap(resStream)

            Else
                Return Nothing

            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

End Class
