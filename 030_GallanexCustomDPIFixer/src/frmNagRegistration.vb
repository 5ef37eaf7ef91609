' Registration dialog: it shows the saved registration details or, when none exist, fills them
' from the host's contact record. It then validates the contact name and email, gathers host
' details and a list of extra plugin DLLs, and submits everything through the Registration
' object's RegisterTrial. The outcome goes into the shared ProductMode, which stays readable after
' the form closes. The host application object is held only as Object, so every call on it is
' late-bound and wrapped in Try blocks. RegTable must already hold at least one row, because both
' loading and the OK handler read row 0.
#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Resources
Imports System.Reflection
Imports Microsoft.Win32
Imports Gallanex.Custom.DPIFixer.Registration
#End Region

''' <summary>
''' Each button drives part of registration: OK submits, Buy Now opens a purchase page and then runs
''' the OK logic, and Register only checks required fields when a serial number is entered.
''' </summary>
Public Class frmNagRegistration
#Region "Public Variables"

    ''' <summary>
    ''' Result of the dialog: DemoMode after a successful or already stored registration, and
    ''' Unregistered when RegisterTrial returns False or throws. Because it is Shared, it holds the
    ''' last outcome across all instances.
    ''' </summary>
    Public Shared ProductMode As ProductModes

#End Region

#Region "New"
    ''' <summary>
    ''' Supplied by the constructor and used only by UiBtnOK_Click to submit the details.
    ''' </summary>
    Private Registration As Registration

    Public Sub New(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean, ByVal Registration As Registration)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.ACTAPP = ACTAPP
        ' This only hides the activation panel; passing True leaves the panel's designer
        ' visibility untouched.
        If ShowActivatePanel = False Then pnlActivate.Visible = ShowActivatePanel
        Me.Registration = Registration
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Host application object; may be Nothing, in which case user counts and host details are sent
    ''' as empty strings.
    ''' </summary>
    Private ACTAPP As Object
    Private Sub frmNag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshGUI()
    End Sub
    Public Sub RefreshGUI()
        lblProductNameHeader.Text = "DPI Fixer"

        Dim Impact As Boolean = False
        If Impact = True Then
            PictImpact.Visible = True
            pictModule.Visible = False
        Else
            PictImpact.Visible = False
            pictModule.Visible = True
        End If

        lblImpactVersion.Text = "Version " & ProductVersionAddon

        ' An empty saved email means no registration has been stored yet, so the fields are filled
        ' from the contact record instead of from row 0.
        If RegTable.Rows(0).Item("Email") = "" Then
            PopulateFromMyRecord()
        Else
            txtContact.Text = RegTable.Rows(0).Item("Contact")
            txtemail.Text = RegTable.Rows(0).Item("Email")
            txtCompany.Text = RegTable.Rows(0).Item("Company")
            txtPhone.Text = RegTable.Rows(0).Item("Phone")
            txtAddress.Text = RegTable.Rows(0).Item("Address")
            txtCity.Text = RegTable.Rows(0).Item("City")
            txtState.Text = RegTable.Rows(0).Item("State")
            txtPostal.Text = RegTable.Rows(0).Item("PostalCode")
            txtCountry.Text = RegTable.Rows(0).Item("Country")

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Probes the web by requesting a fixed address and returns True only for an HTTP 200 response.
    ''' Any exception yields False. A non-OK status without an exception falls out of the function,
    ''' which then returns the Boolean default False.
    ''' </summary>
    Public Shared Function GotInternet() As Boolean
        Try
            Dim req As System.Net.HttpWebRequest
            req = DirectCast(System.Net.HttpWebRequest.Create("http://www.gallanex.example"), System.Net.HttpWebRequest)
            Using resp As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)
                req.Abort()
                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return True
                End If
            End Using
        Catch webEx As System.Net.WebException
            Return False
        Catch ex2 As Exception
            Return False
        End Try
    End Function

    Private Sub uibtnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnRegister.Click
        Try
            ' Contact and email are only required when a serial number was typed; with an empty
            ' serial the handler does nothing. Each failing check shows a message, moves focus to
            ' the field and stops.
            If txtSerialNumber.Text.Trim <> String.Empty Then
                If txtContact.Text.Trim = String.Empty Then
                    MessageBox.Show("Please enter your 'Contact' name before activating.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtContact.Focus()
                    Exit Sub
                End If
                If txtemail.Text.Trim = String.Empty Then
                    MessageBox.Show("Please enter your 'email' address before activating.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtemail.Focus()
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            ' Any exception raised in this handler reports a file-access message that includes
            ' RegTableNameAndPath.
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denied." & vbCr & _
                            "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
                            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & _
                         "Roaming Profile path= " & RegTableNameAndPath, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub UiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click
        ' A stored email means the user is already registered, so the dialog closes in DemoMode
        ' without calling the service again.
        If RegTable.Rows(0).Item("Email") <> "" Then
            ProductMode = ProductModes.DemoMode
            Me.Close()
            Exit Sub
        End If
        ' With either field blank, the user is offered the contact record if one exists. Either
        ' way the handler returns, so the user can review the fields and press OK again.
        If txtemail.Text.Trim = String.Empty Or txtContact.Text.Trim = String.Empty Then
            If _cContact IsNot Nothing Then
                If MessageBox.Show("Contact and email is empty." & vbCr & vbCr & "Use information from My Record?", ProductNameAddon, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    PopulateFromMyRecord()
                End If
            Else
                MessageBox.Show("Please enter contact and email to register the trial.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If


        ' Comparisons are case-insensitive because both sides are upper-cased; these addresses are
        ' rejected outright as already registered.
        If txtemail.Text.Trim.ToUpper = "user@first-reserved.example".ToUpper OrElse _
        txtemail.Text.Trim.ToUpper = "user@second-reserved.example".ToUpper OrElse _
        txtemail.Text.Trim.ToUpper = "user@third-reserved.example".ToUpper Then
            MessageBox.Show("That name and email is already registered." & vbCr & vbCr & "Please enter a different name and email. :)", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtemail.Focus()
            Exit Sub
        End If
        If Not ChkValidEmail(txtemail.Text.Trim) Then
            MessageBox.Show("Please enter a valid email address.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtemail.BackColor = Color.LightYellow
            txtemail.Focus()
            Exit Sub
        End If


        'Get the number of users on the system
        Dim UserCount As String = String.Empty
        Dim AllowedUserCount As String = String.Empty
        Try
            'Get the # of enabled users on the system
            If ACTAPP IsNot Nothing Then
                ' Late-bound calls on the host. If any member is missing or throws, the empty
                ' Catch leaves both counts as empty strings and registration continues.
                UserCount = ACTAPP.ActFramework.Activities.GetAvailUsers.Count.ToString
                AllowedUserCount = ACTAPP.ActFramework.GetAllowedUserCount(True).ToString
            End If
        Catch ex As Exception
        End Try

        ' Builds a list of DLL names from the Plugins folder, leaving out the two name prefixes
        ' tested below and the names in ExcludeFiles. For example, a file Foo.dll adds "Foo.dll;
        ' ". A failure while scanning keeps whatever was collected so far.
        Dim NotIncludedDLLs As String = String.Empty
        Try
            'Get the plugin information
            Dim Files() As String = System.IO.Directory.GetFiles(Application.StartupPath & "\Plugins\")
            Dim F As IEnumerator = Files.GetEnumerator
            Dim NameType As String = String.Empty
            Dim ExcludeFiles As String = "AccountingLinkConversion.dll;Interop.CDO.dll;Interop.LinkDataWrapperLib.dll;Interop.SHDocVw.dll;LinkDataWrapper.dll;MSHTML.dll"
            While F.MoveNext
                NameType = F.Current.Substring(F.Current.LastIndexof("\") + 1)
                ' The prefix tests are case-insensitive, and the extension is taken from the last
                ' dot, so a name like "x.backup.DLL" counts as a DLL.
                If NameType.Substring(0, 4).ToUpper <> "ACT." And NameType.Substring(0, 6).ToUpper <> "JANUS." And _
                NameType.Substring(NameType.LastIndexOf(".")).ToUpper = ".DLL" Then
                    ' IndexOf on the joined string is a substring test, so a name is skipped if it
                    ' appears anywhere inside ExcludeFiles with matching case.
                    If ExcludeFiles.IndexOf(NameType) = -1 Then
                        NotIncludedDLLs &= NameType & "; "
                    End If
                End If
            End While
        Catch ex As Exception
        End Try
        ' Host details default to empty strings when ACTAPP is Nothing. RegisterTrial receives the
        ' form fields, host details, user counts and plugin list, and its Boolean result picks the
        ' mode. Any exception is treated like a refusal: the mode becomes Unregistered and the
        ' form still closes.
        Try
            Dim ProductVersion As String = String.Empty
            Dim ProductName As String = String.Empty
            Dim Text As String = String.Empty
            Dim OpenPadFile As String = String.Empty
            If ACTAPP IsNot Nothing Then
                ProductVersion = ACTAPP.ProductVersion
                ProductName = ACTAPP.ProductName
                Text = ACTAPP.Text
                OpenPadFile = ACTAPP.PADFileToOpen
            Else
            End If

            'Register, WS will validate if trial, activate product or just register user.
            If Registration.RegisterTrial(ProductSKUAddon, _
                                      ProductVersionAddon, _
                                      txtContact.Text.Trim, _
                                      txtemail.Text.Trim, _
                                      txtCompany.Text.Trim, _
                                      txtPhone.Text.Trim, _
                                      txtAddress.Text.Trim, _
                                      txtCity.Text.Trim, _
                                      txtState.Text.Trim, _
                                      txtPostal.Text.Trim, _
                                      txtCountry.Text, _
                                      ProductVersion, _
                                      ProductName, _
                                      Text, _
                                      OpenPadFile, _
                                      UserCount, _
                                      AllowedUserCount, _
                                      NotIncludedDLLs, _
                                      String.Empty, String.Empty) Then
                MessageBox.Show("Congratulations. Your software has been registered." & vbCr & vbCr & "Click OK to continue", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ProductMode = ProductModes.DemoMode
                Me.Close()

            Else
                ProductMode = ProductModes.Unregistered
                Me.Close()
            End If
        Catch ex As Exception
            ProductMode = ProductModes.Unregistered
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the contact record's name, business email, company, phone and address fields into the
    ''' form. It does nothing when _cContact is Nothing, and it reports any field read error in a
    ''' message box, leaving the fields filled so far in place.
    ''' </summary>
    Private Sub PopulateFromMyRecord()
        Try
            If _cContact IsNot Nothing Then
                txtContact.Text = _cContact.Fields("TBL_CONTACT.FULLNAME", True)
                txtemail.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                txtCompany.Text = _cContact.Fields("TBL_CONTACT.COMPANYNAME", True)
                txtPhone.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True)
                txtAddress.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_LINE1", True)
                txtCity.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_CITY", True)
                txtState.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_STATE", True)
                txtPostal.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                txtCountry.Text = _cContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
            End If
        Catch ex As Exception
            MessageBox.Show("PopulateFromMyRecord " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub UiBtnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnBuyNow.Click
        Dim LocalMachineRegistry As RegistryKey
        Dim RegRoot As String = "Software\Gallanex Impact\"

        ' OpenSubKey returns Nothing when the key is absent, and the built-in purchase address is
        ' then kept. When the key exists, its URLPurchase value replaces the default, falling back
        ' to an empty string if that value is missing.
        LocalMachineRegistry = Registry.LocalMachine.OpenSubKey(RegRoot)

        Dim URLPurchase As String = "http://www.gallanex.example/item.aspx?sku=DCIMP40&Action=Add"
        If LocalMachineRegistry IsNot Nothing Then URLPurchase = LocalMachineRegistry.GetValue("URLPurchase", String.Empty)

        System.Diagnostics.Process.Start(URLPurchase)
        ' After the purchase page opens, the OK logic runs too, so buying also registers the user
        ' or closes the dialog.
        UiBtnOK_Click(sender, e)
    End Sub

    Function ChkValidEmail(ByVal Value As String, Optional ByVal MaxLength As Integer = 255, _
                Optional ByVal IsRequired As Boolean = True) As Boolean
        If Value Is Nothing OrElse Value.Length = 0 Then Return Not IsRequired
        If Value.Length > MaxLength Then Return False

        ' characters in string
        If Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then Return False

        ' position must be at least 1 (can't be the first char),
        ' and at least three chars before the end of the string
        Dim pos As Integer = Value.IndexOf("@"c)
        ' The '@' must not be first and must leave at least three characters after it. For
        ' example, "ab@c." has '@' at 2 with length 5, so 2 >= 2 rejects it.
        If pos <= 0 OrElse pos >= Value.Length - 3 Then Return False

        ' the string can contain at most one "@" char
        If Value.IndexOf("@"c, pos + 1) >= 0 Then Return False

        ' the string must contain at least one "." after @
        Dim pos2 As Integer = Value.LastIndexOf("."c)
        ' Only the last dot is checked, and it must not sit directly after '@'; "a@.bc" fails
        ' because its dot is at pos + 1.
        If pos2 < 0 OrElse pos2 <= pos + 1 Then Return False

        Return True
    End Function

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.gallanex.example/Support.aspx")
    End Sub

    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.gallanex.example/FeatureRequest.aspx")
    End Sub

    ''' <summary>
    ''' Loads an image from the manifest resource whose name is strName with a fixed namespace
    ''' prefix. It returns Nothing when no such resource exists and passes any other failure, such
    ''' as unreadable image data, to the caller.
    ''' </summary>
    Public Shared Function GetEmbeddedBitmap(ByVal strName As String) As Bitmap
        Try
            Dim strPath As String = String.Empty
            strPath = "Gallanex.Common.WebService." + strName
            Dim resStream As Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(strPath)
            If resStream IsNot Nothing Then
                Return New Bitmap(resStream)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opens the vendor home page in the default browser through the shell.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://gallanex.example/")
    End Sub
End Class
