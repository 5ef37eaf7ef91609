' Tracks a product's trial and registration state in the Windows registry and in a marker file in
' the system folder. A constructor fills shared branding fields, and the product title among them
' fixes the registry key path. GetProductMode or GetRegistrationMode then opens the keys through
' GetRegKeys, seeds them with CreateNewRegKeys on first run, and chooses between registered, demo
' and expired. The grace end date is stored encrypted under ProductCodeID, and GraceDateAddon
' reads it afresh on every access. RegisterTrial sends contact details to a web registration
' service and writes them into the key opened earlier, so it must run after a mode check in the
' same process. All state is Shared, so every instance sees the same keys and branding.
Imports System.IO
Imports Gallanex.Custom.DPIFixer.ZennoZa
Imports System.Net

Imports Microsoft.Win32
Public Class Register
    ''' <summary>
    ''' Kept only as assigned by the constructors; nothing else in this class reads it.
    ''' </summary>
    Friend Shared _cContact As Object
    ''' <summary>
    ''' Filled by GetRegKeys and is Nothing when the key does not exist; the registration checks
    ''' read DateFirstUsed, DateLastUsed, Email and ProductCodeID through this handle.
    ''' </summary>
    Friend Shared _RegKeyReadOnly As RegistryKey
    ''' <summary>
    ''' Filled by GetRegKeys or CreateNewRegKeys and shared by every method that writes values; it
    ''' stays Nothing, or keeps its earlier handle, when opening for write fails.
    ''' </summary>
    Friend Shared _RegKeyWritable As RegistryKey
    Friend Shared _CompanyName As String = "ZennoZa"
    Friend Shared _RegisterKeyPrefix As String = "Software\ZennoZa\"
    Friend Shared _RegisterKeyName As String = String.Empty
    Friend Shared _GraceDateAddon As DateTime
    ''' <summary>
    ''' Trial length in days. It is added to today to build the grace end date, so with 30 a first
    ''' run today stores today + 30, and it is also the limit used to spot a grace date set too far
    ''' ahead.
    ''' </summary>
    Friend Shared _GraceDaysAddon As Integer = 30
    Friend Shared _RegisterFileAddon As String = String.Empty
    Friend Shared _ProductImageAddon As Drawing.Bitmap
    Friend Shared _ProductNameAddon As String = String.Empty
    Friend Shared _ProductTitleAddon As String = String.Empty
    Friend Shared _ProductDescriptionAddon As String = String.Empty
    Friend Shared _ProductSKUAddon As String = String.Empty
    Friend Shared _ProductVersionAddon As String = String.Empty
    ''' <summary>
    ''' Decides what CreateNewRegKeys and RegisterTrial return when a WebException escapes: True
    ''' lets the caller go on without the web step.
    ''' </summary>
    Friend Shared _AllowNoWebRegistrationAddon As Boolean = False
    ''' <summary>
    ''' When empty, RegisterTrial leaves the web registration client on its default endpoint;
    ''' otherwise that client's Url is set to this value.
    ''' </summary>
    Friend Shared _URL As String = String.Empty

    Friend Shared ReadOnly Property CompanyName()
        Get
            Return _CompanyName
        End Get
    End Property
    Friend Shared ReadOnly Property RegisterKeyPrefix()
        Get
            Return _RegisterKeyPrefix
        End Get
    End Property
    ''' <summary>
    ''' The registry subkey path is the prefix field followed by the product title, so the key only
    ''' points at the right place after a constructor has set ProductTitleAddon.
    ''' </summary>
    Public Shared ReadOnly Property RegisterKeyName() As String
        Get
            Return RegisterKeyPrefix + ProductTitleAddon
        End Get
    End Property
    Friend Shared ReadOnly Property GraceDaysAddon() As Integer
        Get
            Return _GraceDaysAddon
        End Get
    End Property
    Friend Shared ReadOnly Property GraceDateAddon() As DateTime
        Get
            'Only call when we have read/write access
            Dim sCode As String
            Dim dDate As Date
            Dim sStreamData As String

            Try
                ' Fails on a missing, undecryptable or unparsable ProductCodeID, and that failure
                ' is treated as a first run.
                sCode = Security.Decrypt(_RegKeyReadOnly.GetValue("ProductCodeID", String.Empty))
                dDate = Date.Parse(sCode)
            Catch ex As Exception
                'creating first time
                sStreamData = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon

                ' New grace end date: today plus GraceDaysAddon as a short date string, encrypted
                ' the same way as the registry value.
                sCode = Security.Encrypt((Now.Date.AddDays(GraceDaysAddon)).ToShortDateString)

                'Write the file
                Try
                    ' Any existing marker file is deleted first so the new code replaces it
                    ' instead of sitting beside it; write failures are swallowed, so the registry
                    ' value below is still written.
                    If System.IO.File.Exists(sStreamData) Then
                        System.IO.File.Delete(sStreamData)
                    End If
                    Dim ow As New StreamWriter(sStreamData)
                    ow.Write(sCode)
                    ow.Close()
                    ow = Nothing
                Catch ex2 As Exception
                    'File sharing violation = 32, ignore
                End Try

                'Write the Registry key
                _RegKeyWritable.SetValue("ProductCodeID", sCode)
                ' The date is returned by decrypting the freshly written code, so the first-run
                ' path and the normal path give the same date.
                dDate = CType(Security.Decrypt(sCode), Date)
            End Try

            Return dDate
        End Get
    End Property
    Friend Shared ReadOnly Property GraceDaysRemainingAddon() As Integer
        Get
            Dim rc As Integer
            ' Whole days from today to the grace end date. A date ten days ahead gives 10, while a
            ' date already passed gives a negative count that is clamped to 0 below.
            rc = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            Return IIf(rc < 1, 0, rc)
        End Get
    End Property
    Public Shared Property ProductSKUAddon() As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal Value As String)
            _ProductSKUAddon = Value
        End Set
    End Property
    Public Shared Property ProductVersionAddon() As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal Value As String)
            _ProductVersionAddon = Value
        End Set

    End Property
    Public Shared Property RegisterFileAddon() As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal Value As String)
            _RegisterFileAddon = Value
        End Set

    End Property
    Public Shared Property ProductNameAddon() As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal Value As String)
            _ProductNameAddon = Value
        End Set
    End Property
    Public Shared Property ProductTitleAddon() As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal Value As String)
            _ProductTitleAddon = Value
        End Set
    End Property
    Public Shared Property ProductImageAddon() As System.Drawing.Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _ProductImageAddon = Value
        End Set
    End Property
    Public Shared Property ProductDescriptionAddon() As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal Value As String)
            _ProductDescriptionAddon = Value
        End Set

    End Property
    Public Shared Property AllowNoWebRegistrationAddon() As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal Value As Boolean)
            _AllowNoWebRegistrationAddon = Value
        End Set
    End Property
    Public Shared Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal Value As String)
            _URL = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies the branding arguments into the shared fields, which means a later instance
    ''' overwrites them for all callers. The web page, beta and network flags are accepted but not
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean)
        _cContact = cContact
        'Branding addon
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        'Branding addon
    End Sub
    ''' <summary>
    ''' Same as the first constructor, with an extra flag that is not stored.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean)
        'branding version
        _cContact = cContact
        'Branding addon
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        'Branding addon
    End Sub
    ''' <summary>
    ''' The only overload that sets URL, and through it the endpoint RegisterTrial uses.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean, ByVal sURL As String)
        'branding version
        _cContact = cContact
        'Branding addon
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        'Branding addon

        URL = sURL
    End Sub

    ''' <summary>
    ''' Opens the product key twice, once read-only and once writable: under HKEY_CURRENT_USER in a
    ''' terminal server session, otherwise under HKEY_LOCAL_MACHINE. OpenSubKey gives Nothing for a
    ''' missing key, and a failed writable open leaves the field unchanged.
    ''' </summary>
    Friend Sub GetRegKeys()
        'Beware of regkey permissions on Windows Terminal Service servers
        ' Char removed from _RegKeyWritable if WTS is running to avoid access permissions
        If SystemInformation.TerminalServerSession Then
            ' This read-only open has no handler of its own; an exception here goes to the
            ' caller's handler.
            _RegKeyReadOnly = Registry.CurrentUser.OpenSubKey(RegisterKeyName, False)
            Try
                _RegKeyWritable = Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
            Catch ex As Exception
                'this is call is only issued on Win Serv. 2003 etc. This is either:
                'a. The admin logged into the server via Terminal Services Admin Mode,
                'not the same as using remote desktop connection to the server.
                'b.Registering add-on for all users, not just the logged in user. 
                'Either this is fine as the file exists and does not need recreating
            End Try
        Else
            Try
                _RegKeyReadOnly = Registry.LocalMachine.OpenSubKey(RegisterKeyName, False)
            Catch ex As Exception
                'avoid circuluar call
            End Try

            Try
                ' Opening for write under HKEY_LOCAL_MACHINE can throw for non-admin users; the
                ' read-only handle from the step above is still usable then.
                _RegKeyWritable = Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            Catch ex As Exception
                'avoid circuluar call
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Returns Registered when the stored check values match. Otherwise it falls back to the grace
    ''' date: on or after today means demo, earlier means expired. Each path through the handlers
    ''' ends in Expired after showing a message.
    ''' </summary>
    Public Function GetRegistrationMode(ByVal ACTAPP As Object) As ProductModes
        Dim sCurrentUser As String, sRegisterKeyName As String
        Try
            'Use of remote desktop for registering
            GetRegKeys()

            'Create the reg keys
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                ' Both handles are Nothing only when the key does not exist yet, so the keys are
                ' created and then reopened to refresh both handles.
                CreateNewRegKeys()
                GetRegKeys()
            End If
            'deleted registryKey and file after initial registration and install
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then Return ProductModes.Expired
            ' Registered when the decrypted DateFirstUsed equals the check string built by
            ' GetCheckString from the decrypted DateLastUsed.
            If Security.Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = GetCheckString(Security.Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then Return ProductModes.Registered
            ' A grace date more than GraceDaysAddon days ahead is pulled back to today. With 30
            ' grace days and a stored date 45 days ahead, 45 > 30, so ProductCodeID becomes
            ' today's date.
            If (GraceDateAddon() - Now.Date).Days > GraceDaysAddon Then
                _RegKeyWritable.SetValue("ProductCodeID", Security.Encrypt(Now.Date.ToShortDateString))
            End If

            ' GraceDateAddon reads the registry again here, so the reset above is seen. After such
            ' a reset the grace date equals today, which still counts as demo today.
            If GraceDateAddon >= Now.Date Then Return DisplayNagScreen(ProductModes.DemoMode, ACTAPP) Else Return DisplayNagScreen(ProductModes.Expired, ACTAPP)
        Catch ua As UnauthorizedAccessException
            ' Both values start empty so the message can still be built when reading the hive or
            ' key name throws.
            sCurrentUser = String.Empty
            sRegisterKeyName = String.Empty
            Try
                sCurrentUser = Registry.CurrentUser.ToString
                sRegisterKeyName = RegisterKeyName.ToString
            Catch ex As Exception
                'Do nothing
            End Try

            MessageBox.Show(ProductNameAddon + " error: Drive or directory access denided." & vbCr & _
            "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " & _
            "If you are already the administrator please right-click on the ACT! shortcut and " & _
            "select 'Run as administrator'" & vbCr & vbCr & "GetRegistrationMode:UnauthorizedAccessException. CurrentUser=" & sCurrentUser & " Key=" & sRegisterKeyName & _
            vbCr & vbCr & ua.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return ProductModes.Expired
        Catch ex As Exception
            ' Any other failure is reported in a message and treated as expired.
            MessageBox.Show("isProductRegistered " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ProductModes.Expired
        End Try
    End Function

    ''' <summary>
    ''' Runs the check with no application object for DisplayNagScreen.
    ''' </summary>
    Public Function GetRegistrationMode() As ProductModes
        Return GetRegistrationMode(Nothing)
    End Function

    ''' <summary>
    ''' True only when the writable key opened and Email is not empty. CreateNewRegKeys writes an
    ''' empty Email, so a fresh install reads False until RegisterTrial stores one.
    ''' </summary>
    Public Function isTrialRegistered() As Boolean
        GetRegKeys()

        If _RegKeyWritable Is Nothing Then Return False
        If _RegKeyReadOnly.GetValue("Email", String.Empty) = String.Empty Then Return False
        Return True
    End Function
    Public Function GetProductMode() As ProductModes
        Return GetProductMode(Nothing)
    End Function
    ''' <summary>
    ''' Same steps and results as GetRegistrationMode; only the method name in the access-denied
    ''' message differs.
    ''' </summary>
    Public Function GetProductMode(ByVal ACTAPP As Object) As ProductModes
        Dim sCurrentUser As String, sRegisterKeyName As String
        Try
            'Use of remote desktop for registering
            GetRegKeys()

            'Create the reg keys
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                CreateNewRegKeys()
                GetRegKeys()
            End If

            'deleted registryKey and file after initial registration and install
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then Return ProductModes.Expired

            If Security.Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = GetCheckString(Security.Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then Return ProductModes.Registered

            If (GraceDateAddon() - Now.Date).Days > GraceDaysAddon Then
                _RegKeyWritable.SetValue("ProductCodeID", Security.Encrypt(Now.Date.ToShortDateString))
            End If

            If GraceDateAddon >= Now.Date Then Return DisplayNagScreen(ProductModes.DemoMode, ACTAPP) Else Return DisplayNagScreen(ProductModes.Expired, ACTAPP)
        Catch ua As UnauthorizedAccessException
            sCurrentUser = String.Empty
            sRegisterKeyName = String.Empty
            Try
                sCurrentUser = Registry.CurrentUser.ToString
                sRegisterKeyName = RegisterKeyName.ToString
            Catch ex As Exception
                'Do nothing
            End Try
            MessageBox.Show(ProductNameAddon + " error: Drive or directory access denided." & vbCr & _
           "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
           "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " & _
           "If you are already the administrator please right-click on the ACT! shortcut and " & _
           "select 'Run as administrator'" & vbCr & vbCr & "GetProductMode:UnauthorizedAccessException. CurrentUser=" & sCurrentUser & " Key=" & sRegisterKeyName & _
           vbCr & vbCr & ua.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return ProductModes.Expired
        Catch ex As Exception
            MessageBox.Show("isProductRegistered " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ProductModes.Expired
        End Try
    End Function
    ''' <summary>
    ''' Reports the mode without creating keys or touching the grace date: Registered when the check
    ''' values match, Unregistered in every other case, errors included.
    ''' </summary>
    Public Function GetPreviousProductMode() As ProductModes
        Try

            GetRegKeys()
            'Use of remote desktop for registering
            'Create the reg keys
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                Return ProductModes.Unregistered
            End If

            If Security.Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = GetCheckString(Security.Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then
                Return ProductModes.Registered
            End If
            Return ProductModes.Unregistered

        Catch ex As Exception
            MessageBox.Show("isProductRegistered " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ProductModes.Unregistered
        End Try
    End Function


    Friend Function DisplayNagScreen(ByVal eProductMode As ProductModes, ByVal ACTAPP As Object) As ProductModes

    End Function
    ''' <summary>
    ''' Creates the product key in the hive chosen as in GetRegKeys and seeds it with empty contact
    ''' fields, encrypted markers and the grace code. It returns True on success and False when a
    ''' handler shows an error. In a WebException it returns whatever AllowNoWebRegistrationAddon
    ''' holds.
    ''' </summary>
    Friend Function CreateNewRegKeys() As Boolean
        Dim sMode As String = String.Empty
        Dim sCode As String
        Dim sStreamData As String
        Dim fs As StreamReader
        Try
            If SystemInformation.TerminalServerSession Then
                'Windows 2003 server; access to Registry.HKEY_LOCAL_MACHINE only occurs when logged in as the "Administrator" at the server
                'or running Admin Mode with remote desktop connection to the server (NOT Terminal Services connection - mstsc/admin option at this time)
                'If Registry.HKEY_LOCAL_MACHINE is not present a Null.Value exception will occur 
                'Solution:
                sMode = "Server"
                ' CreateSubKey creates the key or opens it if it already exists; the key is then
                ' reopened so the shared writable handle points at it.
                Registry.CurrentUser.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
                'change to Registry.CurrentUser
            Else
                sMode = "Non-Server"
                Registry.LocalMachine.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            End If


            ' The marker file sits in the system folder under the name from RegisterFileAddon, the
            ' same path GraceDateAddon writes.
            sStreamData = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon

            sCode = Security.Encrypt((Now.Date.AddDays(GraceDaysAddon)).ToShortDateString)

            ' When the marker file exists, its text replaces the new code, so recreating the keys
            ' carries over the grace date stored earlier rather than starting a fresh period.
            If System.IO.File.Exists(sStreamData) Then 'Immaterial at terminal services level
                fs = New System.IO.StreamReader(sStreamData)
                sCode = fs.ReadToEnd
                fs.Close()
            Else
                ' A failed write is ignored, and the registry still gets the freshly built code.
                Try 'Only terminal services admin or logged in as administrator will be able to write it
                    Dim sw As New StreamWriter(sStreamData)
                    sw.Write(sCode)
                    sw.Close()
                    sw = Nothing
                Catch ex As Exception
                    'ignore permission/share issues
                End Try
            End If


            'Write the data to the registry
            _RegKeyWritable.SetValue("Contact", "")
            _RegKeyWritable.SetValue("Company", "")
            _RegKeyWritable.SetValue("Address", "")
            _RegKeyWritable.SetValue("Email", "")
            ' ProductCode and ActivationCode hold the encrypted company and product names.
            _RegKeyWritable.SetValue("ProductCode", Security.Encrypt(_CompanyName))
            _RegKeyWritable.SetValue("ActivationCode", Security.Encrypt(ProductNameAddon))
            ' DateLastUsed holds today in UTC and DateFirstUsed holds today plus the grace days.
            ' Both feed the Registered test, which compares DateFirstUsed with GetCheckString of
            ' DateLastUsed.
            _RegKeyWritable.SetValue("DateLastUsed", Security.Encrypt(CType(Now.Date.ToUniversalTime, String)))
            _RegKeyWritable.SetValue("DateFirstUsed", Security.Encrypt(CType(Now.Date.AddDays(GraceDaysAddon).ToUniversalTime, String)))
            ' Written last, so a failure earlier in the block leaves ProductCodeID unset, and
            ' GraceDateAddon will create it later.
            _RegKeyWritable.SetValue("ProductCodeID", sCode)
        Catch ua As UnauthorizedAccessException
            Dim sCurrentUser As String = String.Empty
            Dim sRegisterKeyName As String = String.Empty
            Try
                sCurrentUser = Registry.CurrentUser.Name.ToString
                sRegisterKeyName = RegisterKeyName.ToString
            Catch ex As Exception
                'Do nothing
            End Try
            MessageBox.Show(ProductNameAddon + " error: Drive or directory access denided." & vbCr & _
           "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
           "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " & _
           "If you are already the administrator please right-click on the ACT! shortcut and " & _
           "select 'Run as administrator'" & vbCr & vbCr & "CreateNewRegKeys: Mode=" & sMode & ". User=" & sCurrentUser & " Key=" & sRegisterKeyName & _
           vbCr & vbCr & ua.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch wex As WebException
            ' Only reached if a WebException escapes the block; the flag decides whether setup
            ' counts as done.
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("CreateNewRegKeys " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the details to the web registration service first, then writes the contact fields into
    ''' the shared writable key, which GetRegKeys or CreateNewRegKeys must already have opened.
    ''' Because the web call comes first, a WebException leaves the registry untouched and the
    ''' result depends on AllowNoWebRegistrationAddon.
    ''' </summary>
    Public Shared Function RegisterTrial(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As Boolean
        Dim sTrialRegistration As String
        Try
            'if no url is defined, force Gallanex.
            If URL = String.Empty Then
                'Write the data to the registry
                Dim wr As ZennoZa.WebRegistration = New ZennoZa.WebRegistration
                ' Uses the client's own endpoint because URL is empty; the two branches differ
                ' only in setting wr.Url.
                sTrialRegistration = wr.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)

                ' Writing Email here is what makes isTrialRegistered return True afterwards.
                _RegKeyWritable.SetValue("Contact", Contact)
                _RegKeyWritable.SetValue("Email", Email)
                _RegKeyWritable.SetValue("Company", Company)
                _RegKeyWritable.SetValue("Phone", Phone)
                _RegKeyWritable.SetValue("Address", Address)
                _RegKeyWritable.SetValue("City", City)
                _RegKeyWritable.SetValue("State", State)
                _RegKeyWritable.SetValue("PostalCode", PostalCode)
                _RegKeyWritable.SetValue("Country", Country)

            Else
                Dim wr As New ZennoZa.WebRegistration
                ' Points the client at the URL passed to the third constructor.
                wr.Url = URL
                sTrialRegistration = wr.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)

                'Write the data to the registry
                _RegKeyWritable.SetValue("Contact", Contact)
                _RegKeyWritable.SetValue("Email", Email)
                _RegKeyWritable.SetValue("Company", Company)
                _RegKeyWritable.SetValue("Phone", Phone)
                _RegKeyWritable.SetValue("Address", Address)
                _RegKeyWritable.SetValue("City", City)
                _RegKeyWritable.SetValue("State", State)
                _RegKeyWritable.SetValue("PostalCode", PostalCode)
                _RegKeyWritable.SetValue("Country", Country)
            End If
            ' Reached only after the web call and all nine registry writes succeed.
            Return True
        Catch ua As UnauthorizedAccessException
            Dim sCurrentUser As String = String.Empty
            Dim sRegisterKeyName As String = String.Empty
            Try
                sCurrentUser = Registry.CurrentUser.ToString
                sRegisterKeyName = RegisterKeyName.ToString
            Catch ex As Exception
                'Do nothing
            End Try
            MessageBox.Show(ProductNameAddon + " error: Drive or directory access denided." & vbCr & _
            "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " & _
            "If you are already the administrator please right-click on the ACT! shortcut and " & _
            "select 'Run as administrator'" & vbCr & vbCr & "RegisterTrial. CurrentUser=" & sCurrentUser & " Key=" & sRegisterKeyName & _
            vbCr & vbCr & ua.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch wex As WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("isTrialRegistered " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shared wrappers that give outside callers the same Security routines used for the stored
    ''' values.
    ''' </summary>
    Public Shared Function Decrypt(ByVal sString As String) As String
        Return Security.Decrypt(sString)
    End Function
    Public Shared Function Encrypt(ByVal sString As String) As String
        Return Security.Encrypt(sString)
    End Function
    ''' <summary>
    ''' Builds an eight-character check string from the first eight characters of ProductCode. It
    ''' reorders them and writes each one's character code as digits, and certain two-digit slices
    ''' of that text become capital letters; in every other place "9" stands in. Input shorter than
    ''' eight characters makes Substring throw, and the fixed text "GetCheckString" is returned.
    ''' </summary>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String
        Dim place1a As String, place1b As String, place2a As String, place2b As String, place3a As String, place3b As String, place4a As String, place4b As String
        Dim newprodcode As String, CheckString As String
        Dim place1 As String, place2 As String, place3 As String, place4 As String
        Dim place5 As String, place6 As String, place7 As String, place8 As String
        Try
            'Get the wild cards to place in the sting
            place1a = Asc(ProductCode.Substring(2, 1)).ToString
            place1b = Asc(ProductCode.Substring(5, 1)).ToString
            place2a = Asc(ProductCode.Substring(3, 1)).ToString
            place2b = Asc(ProductCode.Substring(6, 1)).ToString
            place3a = Asc(ProductCode.Substring(4, 1)).ToString
            place3b = Asc(ProductCode.Substring(0, 1)).ToString
            place4a = Asc(ProductCode.Substring(7, 1)).ToString
            place4b = Asc(ProductCode.Substring(1, 1)).ToString

            'Product Code       'Place 1				 'Place2					'Place3					'Place4
            newprodcode = place1a + place1b + place2a + place2b + place3a + place3b + place4a + place4b

            ' Traced with "6770687169657266": place1 "6", slice "77" is within 65–90 so place2 is
            ' "M", place3 "0", place4 "9", place5 "7", slice "16" gives "9", place7 "9", slice
            ' "65" gives "A", so the result is "6M09799A".
            place1 = newprodcode.Substring(0, 1)
            ' 65 to 90 are the ASCII codes of A to Z, so only a slice in that range turns into a
            ' letter.
            If Val(newprodcode.Substring(1, 2)) >= 65 And Val(newprodcode.Substring(1, 2)) <= 90 Then
                place2 = Chr(CType(newprodcode.Substring(1, 2), Integer)).ToString
            Else
                place2 = "9"
            End If

            place3 = newprodcode.Substring(3, 1)
            If Val(newprodcode.Substring(3, 1)) >= 65 And Val(newprodcode.Substring(3, 1)) <= 90 Then
                place4 = Chr(CType(newprodcode.Substring(4, 2), Integer)).ToString
            Else
                place4 = "9"
            End If

            place5 = newprodcode.Substring(6, 1)
            If Val(newprodcode.Substring(7, 2)) >= 65 And Val(newprodcode.Substring(7, 2)) <= 90 Then
                place6 = Chr(CType(newprodcode.Substring(7, 2), Integer)).ToString
            Else
                place6 = "9"
            End If

            ' The slices read start at 0, 1, 3, 6, 7, 9 and 10, so any text after index 11 never
            ' reaches the result.
            place7 = newprodcode.Substring(9, 1)
            If Val(newprodcode.Substring(10, 2)) >= 65 And Val(newprodcode.Substring(10, 2)) <= 90 Then
                place8 = Chr(CType(newprodcode.Substring(10, 2), Integer)).ToString
            Else
                place8 = "9"
            End If
            'Place a wild cards between each defined place.
            Return place1 + place2 + place3 + place4 + place5 + place6 + place7 + place8
        Catch ex As Exception
            Return "GetCheckString"
        End Try
    End Function

#Region "Future Class"
    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file, and returns True. On failure it
    ''' returns False and puts the exception message into ErrInfo.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            ' The Using block disposes the writer even when Write throws; the earlier Close makes
            ' that disposal a no-op on success.
            Using objReader As New System.IO.StreamWriter(FullPath)
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True
        Catch ex As Exception
            ErrInfo = ex.Message
        End Try
        Return bAns
    End Function
#End Region

End Class
