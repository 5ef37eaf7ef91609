' Keeps a plugin's local registration state. The constructor copies product details into shared
' fields, picks a salt for this machine or server, and loads or creates a one-row XML registration
' table. The GetRegistrationMode variants then derive a check string from the stored SerialNumber
' and compare it with the decrypted ProductID to return Registered, the nag screen's result, or
' Expired. RegTable, SaltValue and the file paths are shared, so each new instance replaces them
' for every caller. The constructor must run before any mode query, RegisterTrial or
' isTrialRegistered, because they all read row 0. RegisterTrial sends contact details to a web
' registration service and saves them in that row.
Imports Gallanex.Custom.DPIFixer.ZennoZa
Imports Microsoft.Win32
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Windows.Forms

Partial Public Class Registration

#Region "Constants"
    Friend Shared _CompanyName As String = "Gallanex Computing"
    Friend Shared _CompanyPhone As String = "+1 555 010 0199"
    ''' <summary>
    ''' Number of days added to today's date for the encrypted ProductCodeID when a new table is
    ''' created without a trial marker file.
    ''' </summary>
    Friend Shared _GraceDaysAddon As Integer = 30
#End Region

#Region "Property Variables"
    ''' <summary>
    ''' Held only so CreateRegTableNameandPath can pass it on to the Register object that looks for
    ''' a prior registration.
    ''' </summary>
    Friend Shared _cContact As Object
    ''' <summary>
    ''' Single-row table loaded from or written to RegTableNameAndPath; every reader and writer here
    ''' uses Rows(0), so it must hold that row before any mode query.
    ''' </summary>
    Friend Shared RegTable As RegistrationDataTable
    Friend Shared _GraceDateAddon As Date
    Friend Shared RegTableNameAndPath As String = String.Empty
    Friend Shared RegTrialMarkerNameAndPath As String = String.Empty
    ''' <summary>
    ''' Key for Security.Encrypt/Decrypt of ProductID. The stored ProductID is encrypted with the
    ''' salt in force when the table was written, so later comparisons need the same salt; this is
    ''' why server salts are saved to a file.
    ''' </summary>
    Friend Shared SaltValue As String = String.Empty

    Friend Shared _RegisterFileAddon As String = String.Empty
    Friend Shared _ProductNameAddon As String = String.Empty
    Friend Shared _ProductTitleAddon As String = String.Empty
    Friend Shared _ProductImageAddon As Drawing.Bitmap
    Friend Shared _ProductDescriptionAddon As String = String.Empty
    Friend Shared _ProductSKUAddon As String = String.Empty
    Friend Shared _ProductVersionAddon As String = String.Empty
    ''' <summary>
    ''' When True, RegisterTrial reports success even if the web call fails with a WebException.
    ''' </summary>
    Friend Shared _AllowNoWebRegistrationAddon As Boolean = False
    Friend Shared _URL As String = String.Empty
    Friend Shared _WebHomePageAddon As String = String.Empty
    Friend Shared _BetaReleaseAddon As Boolean = False
    Friend Shared _NetWorkVersionAddon As Boolean = False

    Friend Shared ReadOnly Property CompanyName
        Get
            Return _CompanyName
        End Get
    End Property

    Friend Shared ReadOnly Property CompanyPhone
        Get
            Return _CompanyPhone
        End Get
    End Property

    Friend Shared ReadOnly Property GraceDaysAddon As Integer
        Get
            Return _GraceDaysAddon
        End Get
    End Property

    ''' <returns>SCR - Section about Folder locations Adding support for Terminal Servers Aug 12, 2010</returns>
    Public Shared Function GetRegistrationDataPath(ByVal AssemblyInfo_FileNamePlugin As String) As String
        ' Result always ends with a backslash so callers can append a file name directly; on any
        ' exception the error is shown and an empty string is returned.
        Try
            Dim strFolder As String = String.Empty

            strFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Computing\" & AssemblyInfo_FileNamePlugin & "\"
            'eg C:\ProgramData\Gallanex Computing\PropertyInsightDatamine\

            If SystemInformation.TerminalServerSession Then 'User is in a Terminal Services session
                ' Inside a terminal services session the per-user roaming folder replaces the
                ' shared machine folder, giving each user a separate registration table.
                strFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Computing\" & AssemblyInfo_FileNamePlugin & "\"
                'eg C:\Users\USERNAME\AppData\Roaming\Gallanex Computing\PropertyInsight\
            End If

            Return strFolder
        Catch ex As Exception
            MessageBox.Show("GetRegistrationDataPath" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return String.Empty
    End Function ' Shared Function GetRegistrationDataPath() As String

    Public Shared Property ProductSKUAddon As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal value As String)
            _ProductSKUAddon = value
        End Set
    End Property

    Public Shared Property ProductVersionAddon As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal value As String)
            _ProductVersionAddon = value
        End Set
    End Property

    Public Shared Property RegisterFileAddon As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal value As String)
            _RegisterFileAddon = value
        End Set
    End Property

    Public Shared Property ProductNameAddon As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property

    Public Shared Property ProductTitleAddon As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal value As String)
            _ProductTitleAddon = value
        End Set
    End Property

    Public Shared Property ProductImageAddon As Drawing.Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal value As Drawing.Bitmap)
            _ProductImageAddon = value
        End Set
    End Property

    Public Shared Property ProductDescriptionAddon As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal value As String)
            _ProductDescriptionAddon = value
        End Set
    End Property

    Public Shared Property AllowNoWebRegistrationAddon As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal value As Boolean)
            _AllowNoWebRegistrationAddon = value
        End Set
    End Property

    ''' <summary>
    ''' Empty selects the WebRegistration proxy's own endpoint in RegisterTrial; any other value
    ''' overrides it.
    ''' </summary>
    Public Shared Property URL As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Public Shared Property WebHomePageAddon As String
        Get
            Return _WebHomePageAddon
        End Get
        Set(ByVal value As String)
            _WebHomePageAddon = value
        End Set
    End Property

    Public Shared Property BetaReleaseAddon As Boolean
        Get
            Return _BetaReleaseAddon
        End Get
        Set(ByVal value As Boolean)
            _BetaReleaseAddon = value
        End Set
    End Property

    Public Shared Property NetWorkVersionAddon As Boolean
        Get
            Return _NetWorkVersionAddon
        End Get
        Set(ByVal value As Boolean)
            _NetWorkVersionAddon = value
        End Set
    End Property
#End Region

#Region "New & GetRegistrationMode"

    ''' <summary>
    ''' All arguments go into shared fields, so creating a second instance replaces the product
    ''' details and RegTable used by every existing instance. Order matters: the salt is settled
    ''' before the table is loaded or created, because CreateRegTableNameandPath encrypts with
    ''' SaltValue.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, _
            ByVal sImage As Drawing.Bitmap, _
            ByVal xPluginMode As Object, _
            ByVal sProductSKU As String, _
            ByVal sProductVersion As String, _
            ByVal sProductName As String, _
            ByVal sProductTitle As String, _
            ByVal sRegFile As String, _
            ByVal sDescription As String, _
            ByVal sWebHomePage As String, _
            ByVal lBetaRelease As Boolean, _
            ByVal lNetWorkVersion As Boolean, _
            ByVal RegistrationDataPath As String, _
            ByVal RegistrationMarkerDataPathPath As String)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        WebHomePageAddon = sWebHomePage
        BetaReleaseAddon = lBetaRelease
        NetWorkVersionAddon = lNetWorkVersion
        Try
            ' Plain concatenation, so RegistrationDataPath must already end with a separator, as
            ' GetRegistrationDataPath's result does.
            RegTableNameAndPath = RegistrationDataPath & "RegistrationData.xml"

            RegTrialMarkerNameAndPath = RegistrationMarkerDataPathPath & sRegFile

            If Not Directory.Exists(RegistrationDataPath) Then
                Directory.CreateDirectory(RegistrationDataPath)
            End If

            If Not Directory.Exists(RegTrialMarkerNameAndPath) Then
                Directory.CreateDirectory(RegTrialMarkerNameAndPath)
            End If

            Try
                ' A salt saved here by an earlier run takes priority, so every session on a server
                ' reuses one value instead of recomputing it.
                Dim ServerSaltFileName As String = Application.StartupPath & "\Plugins\Gallanex Computing\ServerSalt.txt"
                'eg File location     C:\Program Files (x86)\ACT\ACT for Windows\Plugins\Gallanex Computing
                If File.Exists(ServerSaltFileName) Then 'On boot check if the file is present
                    ' GetTextFromFile rethrows read errors; they fall to the catch below, which
                    ' uses the fixed fallback salt.
                    SaltValue = GetTextFromFile(ServerSaltFileName)
                Else 'If it is not obtain it from either 1) RDP \ terminal server 2) server OS 3) workstation 
                    Try
                        If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                            ' Only the first three upper-cased characters of SessionName choose
                            ' the branch. A value shorter than three characters makes Substring
                            ' throw, and the outer catch handles it.
                            Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                                Case "ICA" 'Citrix
                                    Try
                                        ' If the processor id cannot be read, a fixed value is
                                        ' used instead; either way it is saved, so later sessions
                                        ' read the same salt from the file.
                                        SaltValue = DPIFixer.GetProcessorId
                                    Catch ex As Exception
                                        SaltValue = "BFEBFBFF00000F47"
                                    End Try
                                    SaveTextToFile(SaltValue, ServerSaltFileName)
                                Case "RDP" 'Microsoft Terminal Server
                                    Try
                                        ' Only server operating systems persist the salt.
                                        ' Workstations recompute it each start, so a per-user
                                        ' install still gets a value tied to that machine.
                                        If OSInfo.GetIsOSServer Then
                                            Try
                                                SaltValue = DPIFixer.GetProcessorId
                                            Catch ex As Exception
                                                SaltValue = "BFEBFBFF00000F47"
                                            End Try
                                            SaveTextToFile(SaltValue, ServerSaltFileName)
                                        Else
                                            SaltValue = DPIFixer.GetProcessorId 'Not saved so that Network admins can install for all users in say AppData and still have a unique value
                                        End If
                                    Catch ex As Exception
                                        ' If the server check itself fails, the processor id is
                                        ' used without saving it.
                                        SaltValue = DPIFixer.GetProcessorId
                                    End Try
                                ' Console sessions and any unrecognised session name fall back to
                                ' the processor id without writing the salt file.
                                Case "CON" 'A normal workstation will return CON as its session name
                                    SaltValue = DPIFixer.GetProcessorId
                                Case Else
                                    SaltValue = DPIFixer.GetProcessorId
                            End Select
                        Else
                            SaltValue = DPIFixer.GetProcessorId
                        End If

                    Catch ex As Exception
                        ' Mirrors the RDP branch so the salt is still set and, on a server,
                        ' persisted before the error is shown.
                        If OSInfo.GetIsOSServer Then
                            Try
                                SaltValue = DPIFixer.GetProcessorId
                            Catch ex2 As Exception
                                SaltValue = "BFEBFBFF00000F47"
                            End Try
                            SaveTextToFile(SaltValue, ServerSaltFileName)
                        Else
                            SaltValue = DPIFixer.GetProcessorId
                        End If
                        MessageBox.Show("GetEnvironmentVariable:SessionName " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Try
                End If

            Catch ex As Exception
                ' Last resort when even the file check or save fails, so SaltValue is never left
                ' empty after construction.
                SaltValue = "BFEBFBFF00000F47"
            End Try

            RegTable = New RegistrationDataTable

            ' An existing file is read as is; only a missing file triggers creation of the default
            ' row.
            If File.Exists(RegTableNameAndPath) Then
                RegTable.ReadXml(RegTableNameAndPath)
            Else
                CreateRegTableNameandPath()
            End If

        Catch ex As Exception
            MessageBox.Show("Registration:New " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'New

    ''' <summary>
    ''' Replaces the table contents with one fresh row, writes it, and then imports an older
    ''' registry-based registration if Register reports one. Any failure is shown in a message box
    ''' and leaves whatever was already written on disk.
    ''' </summary>
    Private Sub CreateRegTableNameandPath()
        Try
            RegTable.Rows.Clear()
            Dim newRow As DataRow = RegTable.NewRow
            newRow("ProductSKU") = ProductSKUAddon 'eg PI
            ' Encrypting the SKU with the salt makes ProductID the value that
            ' GetCheckString(SerialNumber) must equal for the product to count as registered.
            newRow("ProductID") = Security.Encrypt(ProductSKUAddon, SaltValue) 'PI 
            If File.Exists(RegTrialMarkerNameAndPath) Then
                ' Reusing the marker file's content keeps the trial value from an earlier table
                ' instead of starting a new grace period. Otherwise it is the encrypted short date
                ' GraceDaysAddon (30) days after today.
                newRow("ProductCodeID") = GetTextFromFile(RegTrialMarkerNameAndPath)
            Else
                newRow("ProductCodeID") = Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString, SaltValue)
            End If
            newRow("SerialNumber") = String.Empty
            newRow("Address") = String.Empty
            newRow("City") = String.Empty
            newRow("Company") = String.Empty
            newRow("Contact") = String.Empty
            newRow("Country") = String.Empty
            newRow("Email") = String.Empty
            newRow("Phone") = String.Empty
            newRow("PostalCode") = String.Empty
            newRow("State") = String.Empty
            RegTable.Rows.Add(newRow)
            ' Written before the prior-registration lookup so the default row exists on disk even
            ' if that lookup throws.
            RegTable.WriteXml(RegTableNameAndPath)

            'See if the Registration table is emtpy & if so check for a prior registration
            Dim cReg As New Register(_cContact, ProductImageAddon, ProductSKUAddon, ProductVersionAddon, ProductNameAddon, ProductTitleAddon, RegisterFileAddon, ProductDescriptionAddon, WebHomePageAddon, BetaReleaseAddon, NetWorkVersionAddon)
            Dim ePreviousProdMode As DPIFixer.ProductModes = DPIFixer.ProductModes.Unregistered
            ePreviousProdMode = cReg.GetPreviousProductMode
            ' newRow is already in RegTable, so changing its fields here changes the table that
            ' the second WriteXml saves.
            If ePreviousProdMode = DPIFixer.ProductModes.Registered Then 'Let us make it easier by copying the older registration into this new structure
                ' If this key does not exist, OpenSubKey returns Nothing and the next GetValue
                ' throws. The catch then reports it, and the file keeps the defaults written
                ' above.
                Dim rkLocalMachine As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\ZennoZa\" & ProductTitleAddon, False)
                newRow("SerialNumber") = Security.Decrypt(CStr(rkLocalMachine.GetValue("DateLastUsed", String.Empty)))
                newRow("Contact") = rkLocalMachine.GetValue("Contact", "myName")
                newRow("Email") = rkLocalMachine.GetValue("Email", "myemail")
                ' The old value is decrypted with the default overload and re-encrypted with the
                ' current salt, so it matches the comparison in GetRegistrationMode.
                newRow("ProductID") = Security.Encrypt(Security.Decrypt(CStr(rkLocalMachine.GetValue("DateFirstUsed", String.Empty))), SaltValue)
                RegTable.WriteXml(RegTableNameAndPath)
            End If

        Catch ex As Exception
            MessageBox.Show("CreateRegTableNameandPath" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'CreateRegTableNameandPath

    ''' <summary>
    ''' Same logic as GetRegistrationMode. The inner Try swallows any failure of the serial check,
    ''' so a blank or malformed serial leads to the nag screen rather than an error. The outer catch
    ''' returns Expired, for example when RegTable has no rows and the Rows(0) write below throws.
    ''' </summary>
    Public Function GetRegistrationModeProduct(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As DPIFixer.ProductModes
        Try
            Try
                ' Example: a serial "ABCDEFGH" yields the check string "6M09799A", so it registers
                ' only if ProductID decrypts to exactly that text.
                If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                    Return DPIFixer.ProductModes.Registered
                End If
            Catch ex As Exception

            End Try
            ' Changed only in memory; nothing here writes the table back to disk.
            RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString)
            Return DisplayNagScreen(DPIFixer.ProductModes.DemoMode, ACTAPP, ShowActivatePanel)
        Catch ex As Exception
            MessageBox.Show("GetRegistrationMode" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return DPIFixer.ProductModes.Expired
        End Try

    End Function 'GetRegistrationModeProduct

    ''' <summary>
    ''' Identical to GetRegistrationModeProduct: Registered when the serial check matches, otherwise
    ''' the result of the nag dialog, and Expired on an unexpected error.
    ''' </summary>
    Public Function GetRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As DPIFixer.ProductModes
        Try
            Try
                If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                    Return DPIFixer.ProductModes.Registered
                End If
            Catch ex As Exception

            End Try
            RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString)
            Return DisplayNagScreen(DPIFixer.ProductModes.DemoMode, ACTAPP, ShowActivatePanel)
        Catch ex As Exception
            MessageBox.Show("GetRegistrationMode" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return DPIFixer.ProductModes.Expired
        End Try

    End Function 'GetRegistrationMode

    ''' <summary>
    ''' Same check without any UI: returns DemoMode whenever the serial check fails, so it suits
    ''' callers that must not show a dialog.
    ''' </summary>
    Public Function GetRegistrationModeNoSplashScreen(ByVal ACTAPP As Object) As DPIFixer.ProductModes
        Try
            Try
                If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                    Return DPIFixer.ProductModes.Registered
                End If
            Catch ex As Exception

            End Try
            RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString)
            Return DPIFixer.ProductModes.DemoMode
        Catch ex As Exception
            MessageBox.Show("GetRegistrationModeNoSplashScreen" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return DPIFixer.ProductModes.Expired
        End Try

    End Function 'GetRegistrationModeNoSplashScreen

    ''' <summary>
    ''' Treats any non-empty Email in row 0 as proof of trial registration; RegisterTrial and the
    ''' registry import are what fill it.
    ''' </summary>
    Public Function isTrialRegistered() As Boolean
        If RegTable.Rows(0).Item("Email") = String.Empty Then
            Return False
        Else
            Return True
        End If
    End Function 'isTrialRegistered

    ''' <summary>
    ''' Passes the starting mode through the form's shared ProductMode property and reads it back
    ''' after the modal dialog closes, which lets the dialog change the result. If the owner cannot
    ''' be cast to Form or the dialog fails, an information box is shown and the incoming mode is
    ''' returned unchanged.
    ''' </summary>
    Friend Function DisplayNagScreen(ByVal eProductMode As DPIFixer.ProductModes, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As DPIFixer.ProductModes
        Try
            Dim frm As New frmNagRegistration(ACTAPP, ShowActivatePanel, Me)
            frmNagRegistration.ProductMode = eProductMode
            frm.ShowDialog(CType(ACTAPP, Form))
            Return frmNagRegistration.ProductMode
        Catch ex As Exception
            MessageBox.Show("33 day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return eProductMode
    End Function 'DisplayNagScreen
#End Region

#Region "Writes to Web Server"
    ''' <summary>
    ''' Sends the trial details to the web service, then saves the contact fields locally. A
    ''' WebException from the web call happens before the local assignments, so in that case nothing
    ''' is stored. The return then depends only on AllowNoWebRegistrationAddon.
    ''' </summary>
    Public Shared Function RegisterTrial(ByVal SKU As String, _
                                       ByVal Version As String, _
                                       ByVal Contact As String, _
                                       ByVal Email As String, _
                                       ByVal Company As String, _
                                       ByVal Phone As String, _
                                       ByVal Address As String, _
                                       ByVal City As String, _
                                       ByVal State As String, _
                                       ByVal PostalCode As String, _
                                       ByVal Country As String, _
                                       ByVal ProductVersion As String, _
                                       ByVal ProductName As String, _
                                       ByVal ProductText As String, _
                                       ByVal PADFileToOpen As String, _
                                       ByVal UserCountAvailable As String, _
                                       ByVal UserCountDatabase As String, _
                                       ByVal PluginDLLFiles As String, _
                                       ByVal TrackCode As String, _
                                       ByVal ResellerID As String) As Boolean
        Try
            ' The two branches differ only in whether the proxy's Url is overridden before the
            ' call.
            If URL = String.Empty Then
                Dim webRegistration As New WebRegistration()
                Dim strResponse As String = webRegistration.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID) 'Registers this object in the web database
                RegTable.Rows(0).Item("Contact") = Contact
                RegTable.Rows(0).Item("Email") = Email
                RegTable.Rows(0).Item("Company") = Company
                RegTable.Rows(0).Item("Phone") = Phone
                RegTable.Rows(0).Item("Address") = Address
                RegTable.Rows(0).Item("City") = City
                RegTable.Rows(0).Item("State") = State
                RegTable.Rows(0).Item("PostalCode") = PostalCode
                RegTable.Rows(0).Item("Country") = Country
                ' Persisting these fields makes isTrialRegistered return True on later runs
                ' because Email is now set, unless the Email passed in was empty.
                RegTable.WriteXml(RegTableNameAndPath)
            Else 'Write to Gallanex Hosted Web Server
                Dim webRegistration As New WebRegistration()
                webRegistration.Url = URL
                Dim strResponse As String = webRegistration.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID) 'Registers this object in the web database
                RegTable.Rows(0).Item("Contact") = Contact
                RegTable.Rows(0).Item("Email") = Email
                RegTable.Rows(0).Item("Company") = Company
                RegTable.Rows(0).Item("Phone") = Phone
                RegTable.Rows(0).Item("Address") = Address
                RegTable.Rows(0).Item("City") = City
                RegTable.Rows(0).Item("State") = State
                RegTable.Rows(0).Item("PostalCode") = PostalCode
                RegTable.Rows(0).Item("Country") = Country
                RegTable.WriteXml(RegTableNameAndPath)
            End If

            Return True
        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Any non-web failure, such as WriteXml being denied access to the folder, shows this
            ' guidance and then the raw error, and the method returns False.
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denied." & vbCr & _
                        "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
                        "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" _
                        & vbCr & vbCr & _
                        "Roaming Profile path= " & RegTableNameAndPath, _
            ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            MessageBox.Show("isTrialRegistered" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function 'RegisterTrial
#End Region

#Region "Shared properties for SN and PI"
    ''' <summary>
    ''' Builds an eight-character check value from the first eight characters of ProductCode. A
    ''' shorter code makes Substring throw, and the literal "GetCheckString" is returned. Used by
    ''' the mode checks, where the result must equal the decrypted ProductID.
    ''' </summary>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String
        Try
            'NB The ASCII number is reorganised to protect against the risk that * can occur in the ToString. Also better for sort, reading numbers up to 90 sorts ASCII numbers > 90 
            Dim xCode As String = String.Empty
            Dim xCode2 As String = String.Empty
            Dim xCode3 As String = String.Empty
            Dim xCode4 As String = String.Empty
            Dim xCode5 As String = String.Empty
            Dim xCode6 As String = String.Empty
            Dim xCode7 As String = String.Empty
            Dim xCode8 As String = String.Empty

            Dim Code1 As String = String.Empty
            Dim Code2 As String = String.Empty
            Dim Code3 As String = String.Empty
            Dim Code4 As String = String.Empty
            Dim Code5 As String = String.Empty
            Dim Code6 As String = String.Empty

            ' Character codes are taken in the order 2,5,3,6,4,0,7,1. Example: "ABCDEFGH" gives
            ' 67,70,68,71,69,65,72,66, so CodeCheck is "6770687169657266".
            xCode = Asc(ProductCode.Substring(2, 1)).ToString
            xCode2 = Asc(ProductCode.Substring(5, 1)).ToString
            xCode3 = Asc(ProductCode.Substring(3, 1)).ToString
            xCode4 = Asc(ProductCode.Substring(6, 1)).ToString
            xCode5 = Asc(ProductCode.Substring(4, 1)).ToString
            xCode6 = Asc(ProductCode.Substring(0, 1)).ToString
            xCode7 = Asc(ProductCode.Substring(7, 1)).ToString
            xCode8 = Asc(ProductCode.Substring(1, 1)).ToString

            Dim CodeCheck As String = xCode + xCode2 + xCode3 + xCode4 + xCode5 + xCode6 + xCode7 + xCode8

            ' Alternates single digits with two-digit pairs; a pair from 65 to 90 becomes its
            ' letter, otherwise "9". Example: digit "6", pair "77" to "M", digit "0", then "9",
            ' digit "7", pair "16" to "9", digit "9", pair "65" to "A", giving "6M09799A".
            Code1 = CodeCheck.Substring(0, 1)
            If (Val(CodeCheck.Substring(1, 2)) < 91) AndAlso (Val(CodeCheck.Substring(1, 2)) > 64) Then
                Code2 = Chr(CodeCheck.Substring(1, 2)).ToString
            Else : Code2 = "9"
            End If
            Code3 = CodeCheck.Substring(3, 1)
            ' The range test uses the single digit at index 3, while Chr uses the pair at 4..5;
            ' for "ABCDEFGH" the digit is "0", so Code4 is "9".
            If (Val(CodeCheck.Substring(3, 1)) < 91) AndAlso (Val(CodeCheck.Substring(3, 1)) > 64) Then
                Code4 = Chr(CodeCheck.Substring(4, 2)).ToString
            Else : Code4 = "9"
            End If
            Code5 = CodeCheck.Substring(6, 1)
            If (Val(CodeCheck.Substring(7, 2)) < 91) AndAlso (Val(CodeCheck.Substring(7, 2)) > 64) Then
                Code6 = Chr(CodeCheck.Substring(7, 2)).ToString
            Else : Code6 = "9"
            End If

            Dim Code9 As String = CodeCheck.Substring(9, 1)
            Dim Code10 As String = String.Empty
            If (Val(CodeCheck.Substring(10, 2)) < 91) AndAlso (Val(CodeCheck.Substring(10, 2)) > 64) Then
                Code10 = Chr(CodeCheck.Substring(10, 2)).ToString
            Else
                Code10 = "9"
            End If

            GetCheckString = Code1 + Code2 + Code3 + Code4 + Code5 + Code6 + Code9 + Code10

        Catch ex As Exception
            GetCheckString = "GetCheckString"
        End Try
    End Function

    ''' <summary>
    ''' Same digit string as GetCheckString, but each piece is one character and they are joined in
    ''' reverse order, so the result is GetCheckString's output reversed. Example: "ABCDEFGH" gives
    ''' "A99790M6".
    ''' </summary>
    Friend Shared Function GetCheckStringSNFA(ByVal ProductCode As String) As String
        Try
            'NB The ASCII number is reorganised to protect against the risk that * can occur in the ToString. Also better for sort, reading numbers up to 90 sorts ASCII numbers > 90 
            Dim xCode As String = String.Empty
            Dim xCode2 As String = String.Empty
            Dim xCode3 As String = String.Empty
            Dim xCode4 As String = String.Empty
            Dim xCode5 As String = String.Empty
            Dim xCode6 As String = String.Empty
            Dim xCode7 As String = String.Empty
            Dim xCode8 As String = String.Empty

            Dim Code1 As String = String.Empty
            Dim Code2 As String = String.Empty
            Dim Code3 As String = String.Empty
            Dim Code4 As String = String.Empty
            Dim Code5 As String = String.Empty
            Dim Code6 As String = String.Empty

            xCode = Asc(ProductCode.Substring(2, 1)).ToString
            xCode2 = Asc(ProductCode.Substring(5, 1)).ToString
            xCode3 = Asc(ProductCode.Substring(3, 1)).ToString
            xCode4 = Asc(ProductCode.Substring(6, 1)).ToString
            xCode5 = Asc(ProductCode.Substring(4, 1)).ToString
            xCode6 = Asc(ProductCode.Substring(0, 1)).ToString
            xCode7 = Asc(ProductCode.Substring(7, 1)).ToString
            xCode8 = Asc(ProductCode.Substring(1, 1)).ToString

            Dim CodeCheck As String = xCode + xCode2 + xCode3 + xCode4 + xCode5 + xCode6 + xCode7 + xCode8

            Code1 = CodeCheck.Substring(0, 1)
            If (Val(CodeCheck.Substring(1, 2)) < 91) AndAlso (Val(CodeCheck.Substring(1, 2)) > 64) Then
                Code2 = Chr(CodeCheck.Substring(1, 2)).ToString
            Else : Code2 = "9"
            End If
            Code3 = CodeCheck.Substring(3, 1)
            If (Val(CodeCheck.Substring(3, 1)) < 91) AndAlso (Val(CodeCheck.Substring(3, 1)) > 64) Then
                Code4 = Chr(CodeCheck.Substring(4, 2)).ToString
            Else : Code4 = "9"
            End If
            Code5 = CodeCheck.Substring(6, 1)
            If (Val(CodeCheck.Substring(7, 2)) < 91) AndAlso (Val(CodeCheck.Substring(7, 2)) > 64) Then
                Code6 = Chr(CodeCheck.Substring(7, 2)).ToString
            Else : Code6 = "9"
            End If

            Dim Code9 As String = CodeCheck.Substring(9, 1)
            Dim Code10 As String = String.Empty
            If (Val(CodeCheck.Substring(10, 2)) < 91) AndAlso (Val(CodeCheck.Substring(10, 2)) > 64) Then
                Code10 = Chr(CodeCheck.Substring(10, 2)).ToString
            Else
                Code10 = "9"
            End If

            ' The eight pieces joined from Code10 down to Code1.
            GetCheckStringSNFA = Code10 + Code9 + Code6 + Code5 + Code4 + Code3 + Code2 + Code1

        Catch ex As Exception
            GetCheckStringSNFA = "GetCheckString"
        End Try
    End Function

    ''' <summary>
    ''' Overwrites FullPath with strData. Returns False and fills ErrInfo instead of throwing, so
    ''' the salt saves in the constructor do not fail when a write is refused.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            ' The Using block disposes the writer even if Write throws; the explicit Close is
            ' redundant with that.
            Using objReader As New System.IO.StreamWriter(FullPath)
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' Returns the whole file as one string and rethrows any error. Callers rely on their own Try
    ''' blocks: a failed salt read in the constructor uses the fallback salt, and a failed marker
    ''' read aborts table creation.
    ''' </summary>
    Public Shared Function GetTextFromFile(ByVal FullPath As String) As String
        Try
            Dim objReader As New System.IO.StreamReader(FullPath)
            GetTextFromFile = objReader.ReadToEnd()
            objReader.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
