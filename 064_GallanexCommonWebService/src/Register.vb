' Tracks a product's trial and registration state in a per-product registry key, and keeps a copy
' of the trial end date in a file in the system folder. All settings and the two open registry
' handles live in Shared fields, so each constructor overwrites them for the whole process. The
' Shared methods also depend on an instance method having opened the keys first.
' GetRegistrationMode and GetProductMode open or create the key and report Registered when the
' stored check pair matches; otherwise they compare the stored grace date with today and show the
' nag form. RegisterTrial, RegisterSerialNumber and ExtendTrial call the web registration service
' or run a manual code exchange, then write the results back to the same key through
' GetCheckString-based comparisons.
Imports Microsoft.Win32

Public Class Register

    ''' <summary>
    ''' Encrypted and stored as the ProductCode value when CreateNewRegKeys seeds a fresh key.
    ''' </summary>
    Friend Shared _CompanyName As String = "Gallanex Computing"
    ''' <summary>
    ''' Fixed registry path prefix; RegisterKeyName appends the product title to it, so each product
    ''' title gets its own subkey.
    ''' </summary>
    Friend Shared _RegisterKeyPrefix As String = "Software\ZennoZa\"
    Friend Shared _RegisterKeyName As String = String.Empty
    ''' <summary>
    ''' Both handles are Shared, so every instance and every Shared method use whatever the last
    ''' GetRegKeys or CreateNewRegKeys call left here. An open that throws leaves the previous
    ''' handle in place, while a missing key sets the field to Nothing.
    ''' </summary>
    Friend Shared _RegKeyReadOnly As RegistryKey
    Friend Shared _RegKeyWritable As RegistryKey
    ''' <summary>
    ''' Trial length in days. Each freshly written grace date is today plus this value, and the mode
    ''' checks treat a stored date lying further ahead than this as out of range.
    ''' </summary>
    Friend Shared _GraceDaysAddon As Integer = 30
    Friend Shared _GraceDateAddon As Date
    Friend Shared _RegisterFileAddon As String = String.Empty
    Friend Shared _ProductNameAddon As String = String.Empty
    Friend Shared _ProductTitleAddon As String = String.Empty
    Friend Shared _ProductDescriptionAddon As String = String.Empty
    Friend Shared _ProductImageAddon As System.Drawing.Bitmap
    Friend Shared _cContact As Object
    Friend Shared _ProductSKUAddon As String = String.Empty
    Friend Shared _ProductVersionAddon As String = String.Empty
    ''' <summary>
    ''' When True, a WebException during trial registration or key creation is reported to the
    ''' caller as success instead of failure.
    ''' </summary>
    Friend Shared _AllowNoWebRegistrationAddon As Boolean = False
    ''' <summary>
    ''' Endpoint override for the web registration proxy; while empty, the proxy keeps its default
    ''' address.
    ''' </summary>
    Friend Shared _URL As String = String.Empty

#Region "  Properties"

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
    ''' Built on each read from the current title, e.g. a title of "Foo" gives the prefix followed
    ''' by "Foo". Changing ProductTitleAddon therefore points every later key open at a different
    ''' subkey.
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
    ''' <summary>
    ''' Re-read from the registry on every access rather than cached, so a write to ProductCodeID is
    ''' seen by the next read. If the value is missing, cannot be decrypted or does not parse as a
    ''' date, a new grace date of today plus GraceDaysAddon is written and returned. A missing
    ''' read-only handle also lands in the Catch.
    ''' </summary>
    Friend Shared ReadOnly Property GraceDateAddon() As Date
        Get
            Try
                Return Date.Parse(Gallanex.Common.Utilities.Security.Decrypt(_RegKeyReadOnly.GetValue("ProductCodeID", String.Empty)))
            Catch ex As Exception
                ' The system-folder file mirrors the registry value, so CreateNewRegKeys can
                ' recover the same grace date even after the registry key is deleted.
                Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
                ' With the default 30 days, a first run on the 1st of a month yields an encrypted
                ' date for the 31st, in the short date format of the current culture.
                Dim newEncryptedGraceDate As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString)
                ' File errors are swallowed so that the registry write below still happens even
                ' when the system folder is not writable.
                Try
                    If System.IO.File.Exists(file) = True Then
                        System.IO.File.Delete(file)
                    End If
                    Dim SW As New System.IO.StreamWriter(file)
                    SW.Write(newEncryptedGraceDate)
                    SW.Close()
                Catch exFile As Exception

                End Try
                ' Goes through the writable handle; if that handle is Nothing, the exception
                ' leaves this getter and reaches the caller's Catch.
                _RegKeyWritable.SetValue("ProductCodeID", newEncryptedGraceDate)
                Return CDate(Gallanex.Common.Utilities.Security.Decrypt(newEncryptedGraceDate))
            End Try
        End Get
    End Property
    Friend Shared ReadOnly Property GraceDaysRemainingAddon() As Integer
        Get
            ' Whole days from today to the grace date, e.g. a grace date 12 days ahead gives 12
            ' and yesterday gives -1.
            Dim DaysLeft As Integer = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            ' Clamps zero and negative counts to 0, so an expired trial reports 0 rather than a
            ' negative number.
            Return IIf(DaysLeft < 1, 0, DaysLeft)
        End Get
    End Property
    ''' <summary>
    ''' These setters only replace the Shared values; the constructors write through them, so a
    ''' later construction changes what earlier instances see.
    ''' </summary>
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

#End Region

    ''' <summary>
    ''' Stores the product settings into Shared state. sWebHomePage and the two flags are accepted
    ''' but not written anywhere by this overload, and URL keeps whatever value it already had.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As System.Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
    End Sub
    ''' <summary>
    ''' Same assignments as the shorter overload; the extra lDisplayNag argument is not stored.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As System.Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
    End Sub
    ''' <summary>
    ''' The only overload that sets URL, which switches RegisterTrial and RegisterSerialNumber to
    ''' the given web service address.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As System.Drawing.Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean, ByVal sURL As String)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        URL = sURL
    End Sub

#Region "  Work Methods"

    ''' <summary>
    ''' Opens the product key twice, once read-only and once writable, without creating it. A
    ''' missing key leaves the handle as Nothing, which is how callers detect a first run.
    ''' </summary>
    Friend Sub GetRegKeys()
        ' In a terminal server session the key lives per user under HKCU; otherwise it is
        ' machine-wide under HKLM, where opening for write normally needs administrative rights.
        If System.Windows.Forms.SystemInformation.TerminalServerSession = True Then
            ' Unlike the other three opens, this one is not wrapped in a Try, so an error here
            ' propagates to the caller.
            _RegKeyReadOnly = Registry.CurrentUser.OpenSubKey(RegisterKeyName, False)
            Try
                _RegKeyWritable = Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
            Catch exRegKey2 As Exception

            End Try
        Else
            Try
                _RegKeyReadOnly = Registry.LocalMachine.OpenSubKey(RegisterKeyName, False)
            Catch exRegKey As Exception
            End Try
            Try
                _RegKeyWritable = Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            Catch exRegKey2 As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Decides the mode to run in and may show UI: either the nag dialog, or an access-denied
    ''' message box. Any other exception is logged and reported as Expired, so the caller always
    ''' gets a mode back.
    ''' </summary>
    Public Function GetRegistrationMode(ByVal ACTAPP As Object) As Product.Mode
        Try
            GetRegKeys()
            ' Neither handle means the key does not exist yet. CreateNewRegKeys only sets the
            ' writable handle, so GetRegKeys runs again to refresh both.
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                CreateNewRegKeys()
                GetRegKeys()
            End If
            ' Still no key after creation, for example because the create failed, so the product
            ' is treated as expired.
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                Return Product.Mode.Expired
            Else
                ' Registered when the stored DateFirstUsed equals GetCheckString of the stored
                ' DateLastUsed. RegisterSerialNumber writes exactly that pair (check string and
                ' serial); CreateNewRegKeys writes dates into both values instead.
                If Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = _
                        GetCheckString(Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then
                    Return Product.Mode.Registered
                Else
                    ' Example: with 30 grace days, a stored grace date 45 days ahead gives 45 >
                    ' 30, so ProductCodeID is reset to today. The following reads then see today
                    ' and return DemoMode for this last day.
                    If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                        _RegKeyWritable.SetValue("ProductCodeID", Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString))
                    End If
                    ' Uses >= so the grace date itself is still a demo day; the day after it, the
                    ' mode becomes Expired.
                    If GraceDateAddon >= Now.Date Then
                        ' The nag form may change the mode, so its result is returned rather than
                        ' the mode passed in.
                        Return DisplayNagScreen(Product.Mode.DemoMode, ACTAPP)
                    Else
                        Return DisplayNagScreen(Product.Mode.Expired, ACTAPP)
                    End If
                End If
            End If
        Catch ePad As UnauthorizedAccessException
            ' Collects diagnostic text for the message box; failures while building it are ignored
            ' so that the message still shows.
            Dim userName As String = String.Empty
            Dim keyName As String = String.Empty
            Try
                userName = Registry.CurrentUser.ToString
                keyName = RegisterKeyName.ToString
            Catch
            End Try
            Windows.Forms.MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." & Chr(13) _
                 & "Could not create the files to complete the installation. To resolve:" & Chr(13) _
                 & Chr(13) & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" _
                 & Chr(13) & Chr(13) & "GetRegistrationMode:UnauthorizedAccessException. CurrentUser=" & userName & " Key=" & keyName & Chr(13) & Chr(13) & ePad.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After telling the user about the permission problem, the product runs as expired
            ' rather than failing.
            Return Product.Mode.Expired
        Catch exRegKey As Exception
            LogError.Write(exRegKey, "isProductRegistered ")
            Return Product.Mode.Expired
        End Try
    End Function
    ''' <summary>
    ''' Convenience overload that passes no application object to the nag form.
    ''' </summary>
    Public Function GetRegistrationMode() As Product.Mode
        Return GetRegistrationMode(Nothing)
    End Function
    ''' <summary>
    ''' Reports whether trial contact details were stored. It refreshes the handles first, and both
    ''' the missing writable handle and an empty Email value count as not registered.
    ''' </summary>
    Public Function isTrialRegistered() As Boolean
        GetRegKeys()
        If _RegKeyWritable Is Nothing Then
            Return False
        End If
        ' CreateNewRegKeys seeds Email as an empty string; RegisterTrial fills it once the web
        ' call returns.
        If _RegKeyReadOnly.GetValue("Email", String.Empty) = String.Empty Then
            Return False
        End If
        Return True
    End Function
    Public Function GetProductMode() As Product.Mode
        ' Convenience overload that passes no application object to the nag form.
        Return GetProductMode(Nothing)
    End Function
    ''' <summary>
    ''' Same flow and results as GetRegistrationMode. The only difference is the method name written
    ''' into the access-denied message.
    ''' </summary>
    Public Function GetProductMode(ACTAPP As Object) As Product.Mode


        Try
            GetRegKeys()
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                CreateNewRegKeys()
                GetRegKeys()
            End If
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                Return Product.Mode.Expired
            Else
                If Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = _
                        GetCheckString(Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then
                    Return Product.Mode.Registered
                Else
                    If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                        _RegKeyWritable.SetValue("ProductCodeID", Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString))
                    End If
                    If GraceDateAddon >= Now.Date Then
                        Return DisplayNagScreen(Product.Mode.DemoMode, ACTAPP)
                    Else
                        Return DisplayNagScreen(Product.Mode.Expired, ACTAPP)
                    End If
                End If
            End If
        Catch ePad As UnauthorizedAccessException
            Dim userName As String = String.Empty
            Dim keyName As String = String.Empty
            Try
                userName = Registry.CurrentUser.ToString
                keyName = RegisterKeyName.ToString
            Catch
            End Try
            Windows.Forms.MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." & Chr(13) _
                 & "Could not create the files to complete the installation. To resolve:" & Chr(13) _
                 & Chr(13) & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" _
                 & Chr(13) & Chr(13) & "GetProductMode:UnauthorizedAccessException. CurrentUser=" & userName & " Key=" & keyName & Chr(13) & Chr(13) & ePad.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Product.Mode.Expired
        Catch exRegKey As Exception
            LogError.Write(exRegKey, "isProductRegistered ")
            Return Product.Mode.Expired
        End Try

    End Function
    ''' <summary>
    ''' Read-only check that never creates the key, never reads or rewrites the grace date and shows
    ''' no UI. A missing key, a failed check pair or any error all give Unregistered.
    ''' </summary>
    Public Function GetPreviousProductMode() As Product.Mode
        Try
            GetRegKeys()
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                Return Product.Mode.Unregistered
            Else
                If Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = _
                        GetCheckString(Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then
                    Return Product.Mode.Registered
                Else
                    Return Product.Mode.Unregistered
                End If
            End If
        Catch exRegKey As Exception
            LogError.Write(exRegKey, "isProductRegistered ")
            Return Product.Mode.Unregistered
        End Try
    End Function
    ''' <summary>
    ''' Shows the nag dialog with the given mode preset through frmNag.ProductMode, and returns
    ''' whatever that property holds after the dialog closes.
    ''' </summary>
    Friend Function DisplayNagScreen(ByVal eProductMode As Product.Mode, ByVal ACTAPP As Object) As Product.Mode
        Try
            Dim displayNag As New frmNag(ACTAPP)
            frmNag.ProductMode = eProductMode
            displayNag.ShowDialog()
            Return frmNag.ProductMode
        Catch
            ' Fallback when the form cannot be shown. Days left are clamped to 0..GraceDaysAddon,
            ' e.g. a grace date 40 days ahead with 30 grace days shows 30, and one 5 days past
            ' shows 0.
            Dim days As Integer = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            If days > GraceDaysAddon Then
                days = GraceDaysAddon
            ElseIf days < 0 Then
                days = 0
            End If
            Windows.Forms.MessageBox.Show(days.ToString & " day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The fallback does not change the mode; it returns the mode it was given.
            Return eProductMode
        End Try
    End Function
    ''' <summary>
    ''' Creates the product key in the same hive GetRegKeys reads and seeds its values. Only the
    ''' writable handle is set here, so callers reopen both handles afterwards. Callers shown here
    ''' ignore the Boolean result.
    ''' </summary>
    Friend Function CreateNewRegKeys() As Boolean
        Dim serverType As String = String.Empty
        Try
            If System.Windows.Forms.SystemInformation.TerminalServerSession = True Then
                serverType = "Server"
                Registry.CurrentUser.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
            Else
                serverType = "Non-Server"
                Registry.LocalMachine.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            End If
            ' If the system-folder file already exists, its stored grace date is reused.
            ' Recreating a deleted key therefore does not start a new trial period.
            Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
            Dim newEncryptedGraceDate As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString)
            If System.IO.File.Exists(file) = True Then
                Dim SR As New System.IO.StreamReader(file)
                newEncryptedGraceDate = SR.ReadToEnd
                SR.Close()
            Else
                ' A failed file write is ignored; the grace date then lives only in the registry.
                Try
                    Dim SW As New System.IO.StreamWriter(file)
                    SW.Write(newEncryptedGraceDate)
                    SW.Close()
                Catch exFile As Exception

                End Try
            End If
            ' Contact fields start empty; isTrialRegistered looks at Email to tell whether
            ' RegisterTrial has run.
            _RegKeyWritable.SetValue("Contact", "")
            _RegKeyWritable.SetValue("Company", "")
            _RegKeyWritable.SetValue("Address", "")
            _RegKeyWritable.SetValue("Email", "")
            _RegKeyWritable.SetValue("ProductCode", Gallanex.Common.Utilities.Security.Encrypt(_CompanyName))
            _RegKeyWritable.SetValue("ActivationCode", Gallanex.Common.Utilities.Security.Encrypt(ProductNameAddon))
            ' Both values are dates rather than the serial and check-string pair that
            ' RegisterSerialNumber writes.
            _RegKeyWritable.SetValue("DateLastUsed", Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToUniversalTime))
            _RegKeyWritable.SetValue("DateFirstUsed", Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToUniversalTime))
            ' Written last, after the file handling above has settled which encrypted grace date
            ' to use.
            _RegKeyWritable.SetValue("ProductCodeID", newEncryptedGraceDate)

        Catch ePad As UnauthorizedAccessException
            Dim userName As String = String.Empty
            Dim keyName As String = String.Empty
            Try
                ' Uses the key's Name here, while the other handlers call ToString on the key.
                userName = Registry.CurrentUser.Name.ToString
                keyName = RegisterKeyName.ToString
            Catch
            End Try
            Windows.Forms.MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." & Chr(13) _
                & "Could not create the files to complete the installation. To resolve:" & Chr(13) _
                & Chr(13) & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" _
                & Chr(13) & Chr(13) & "CreateNewRegKeys: Mode=" & serverType & ". User=" & userName & " Key=" & keyName & Chr(13) & Chr(13) & ePad.Message _
                , ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch exWeb As Net.WebException
            ' Mirrors the offline rule in RegisterTrial: with AllowNoWebRegistrationAddon set,
            ' this exception type yields True.
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch exRegKey As Exception
            LogError.Write(exRegKey, "CreateNewRegKeys")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shared, so it writes through whatever writable handle an earlier GetRegKeys or
    ''' CreateNewRegKeys left open. It sends the details to the web service, then stores the contact
    ''' fields in the key. The service's reply is not examined.
    ''' </summary>
    Public Shared Function RegisterTrial(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As Boolean
        Try
            ' The two branches differ only in whether the proxy is pointed at the URL override.
            If URL = String.Empty Then
                Dim sReturnedString As String = String.Empty

                Dim wReg As New Gallanex.Common.WebService.WebRegistration.WebRegistration()
                sReturnedString = wReg.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)
                ' Reached only after the web call returns, so a failed call leaves Email empty and
                ' isTrialRegistered stays False.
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
                Dim sReturnedString As String = String.Empty
                Dim wReg As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                wReg.Url = URL
                sReturnedString = wReg.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)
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

            Return True
        Catch ePad As UnauthorizedAccessException
            Dim userName As String = String.Empty
            Dim keyName As String = String.Empty
            Try
                userName = Registry.CurrentUser.ToString
                keyName = RegisterKeyName.ToString
            Catch
            End Try
            Windows.Forms.MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." & Chr(13) _
                 & "Could not create the files to complete the installation. To resolve:" & Chr(13) _
                 & Chr(13) & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" _
                 & Chr(13) & Chr(13) & "RegisterTrial. CurrentUser=" & userName & " Key=" & keyName & Chr(13) & Chr(13) & ePad.Message, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch exWeb As Net.WebException
            ' When offline registration is allowed, this returns True even though no contact
            ' fields were saved.
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch exWeb As Exception
            LogError.Write(exWeb, "isTrialRegistered ")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when the trial was extended, -1 when the entered code is wrong and 0 when the
    ''' dialog is cancelled. A successful extension restarts the grace period at today plus
    ''' GraceDaysAddon.
    ''' </summary>
    Public Shared Function ExtendTrial() As Integer

        Dim frmExtend As New frmExtend
        Dim sActivationCode As String = String.Empty
        ' Hex of a 32-bit hash has 1 to 8 digits, so the loop repeats until 8 appear. Now.ToString
        ' changes only once per second, so repeated passes within one second give the same value.
        While sActivationCode.Length <> 8
            sActivationCode = Now.ToString.GetHashCode.ToString("x").ToUpper
        End While
        frmExtend.txtActivationCode.Text = sActivationCode
        If frmExtend.ShowDialog = DialogResult.OK Then
            ' The user must enter GetCheckString of the shown code. The entry is trimmed and
            ' uppercased before the comparison, while the check string itself is compared as
            ' returned.
            If GetCheckString(sActivationCode) = frmExtend.txtExtendsionCode.Text.Trim.ToUpper Then

                ' The delete sits outside any Try, so an access error here reaches the caller.
                ' Writing the new file afterwards is best-effort.
                System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon)
                Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
                Dim newEncryptedGraceDate As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString)
                Try
                    Dim SW As New System.IO.StreamWriter(file)
                    SW.Write(newEncryptedGraceDate)
                    SW.Close()
                Catch exFile As Exception

                End Try
                ' The registry copy is what GraceDateAddon reads, so this write is what actually
                ' moves the grace date.
                _RegKeyWritable.SetValue("ProductCodeID", newEncryptedGraceDate)
                Return 1
            Else
                Return -1
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Activates a serial number through the SKU-specific web method. If the reply is not an
    ''' 8-character code, a manual dialog takes its place. Registration succeeds only when the final
    ''' code equals GetCheckString of the serial, and then the matching pair is written to the key.
    ''' </summary>
    Public Shared Function RegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean
        Try
            If URL = String.Empty Then
                Dim wReg As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                Dim sReturnedString As String = String.Empty
                Try
                    ' The SKU picks the web method. An unknown SKU shows a message and returns
                    ' False before anything is written.
                    Select Case ProductSKUAddon
                        Case "DCIMP10"
                            sReturnedString = wReg.Impact10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCSNS10"
                            sReturnedString = wReg.SocialNetworking10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCOLP90"
                            sReturnedString = wReg.OpportunityListPlusRegisterProduct(Contact, email, SerialNumber)
                        Case "DCOLP10"
                            sReturnedString = wReg.OpportunityListPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCTLP10"
                            sReturnedString = wReg.TaskListPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCCLP10"
                            sReturnedString = wReg.LanraTix10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCCVP10"
                            sReturnedString = wReg.CalendarViewPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10"
                            sReturnedString = wReg.GallanexToolkit10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.R"
                            sReturnedString = wReg.GallanexToolkit10RunTimeRegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.L"
                            sReturnedString = wReg.GallanexToolkit10LiteRegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.V"
                            sReturnedString = wReg.GallanexToolkit10VisualRegisterProduct(Contact, email, SerialNumber)
                        Case "DCTAP10"
                            sReturnedString = wReg.TheAssociator10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCPWM10"
                            sReturnedString = wReg.ProjectManager10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCTLM70"
                            sReturnedString = wReg.TheLookupManagerRegisterProduct(Contact, email, SerialNumber)
                        Case Else
                            MessageBox.Show("Gallanex:Common:WebService:Register:Unknown SKU = " & ProductSKUAddon)
                            Return False
                    End Select
                Catch ex1 As Exception
                    Try
                        ' The exception text becomes the reply, which is rarely 8 characters long,
                        ' so a failed call normally falls through to the manual dialog.
                        sReturnedString = ex1.Message
                    Catch
                    End Try
                End Try
                ' Manual path: the dialog shows the reply text and a generated installation code.
                ' The user must supply both an install code and an activation code.
                If Len(sReturnedString) <> 8 Then
                    Dim mRegisterError As New frmRegisterError
                    Dim sInstallationCode As String = String.Empty
                    Try
                        mRegisterError.Label1.Text = sReturnedString
                        While sInstallationCode.Length <> 8
                            sInstallationCode = Now.ToString.GetHashCode.ToString("x").ToUpper
                        End While
                        mRegisterError.lblInstallCode.Text = "Installation Code = " & sInstallationCode
                    Catch ex1 As Exception
                    End Try
                    mRegisterError.ShowDialog()
                    ' The activation box supplies the replacement code, and the install box must
                    ' match GetCheckString of the installation code shown.
                    sReturnedString = mRegisterError.txtActivationCode.Text.Trim
                    Dim sActivationCode As String = mRegisterError.txtInstallCode.Text.Trim
                    If GetCheckString(sInstallationCode) <> sActivationCode Then
                        MessageBox.Show("Install code NOT correct." & vbCrLf & vbCrLf & sActivationCode, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' The manual activation code must also be 8 characters before it is compared
                    ' with the serial's check string below.
                    If Len(sReturnedString) <> 8 Then
                        MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & sReturnedString, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                ' For example, a serial of "ABCDEFGH" needs the code "6M09799A"; see
                ' GetCheckString for that trace.
                If sReturnedString = GetCheckString(SerialNumber) Then
                    _RegKeyWritable.SetValue("Contact", Contact)
                    _RegKeyWritable.SetValue("Email", email)
                    ' Serial and check code are stored encrypted in both orders here.
                    _RegKeyWritable.SetValue("ProductCode", Gallanex.Common.Utilities.Security.Encrypt(SerialNumber & sReturnedString))
                    _RegKeyWritable.SetValue("ActivationCode", Gallanex.Common.Utilities.Security.Encrypt(sReturnedString & SerialNumber))
                    ' This pair is exactly what the registered test in GetRegistrationMode
                    ' compares: DateFirstUsed must equal GetCheckString of DateLastUsed.
                    _RegKeyWritable.SetValue("DateLastUsed", Gallanex.Common.Utilities.Security.Encrypt(SerialNumber))
                    _RegKeyWritable.SetValue("DateFirstUsed", Gallanex.Common.Utilities.Security.Encrypt(sReturnedString))
                    MessageBox.Show("Congratulations! Your software is now registered.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & sReturnedString, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Else
                ' Same flow as above against the URL override. This SKU list is shorter: DCOLP90
                ' and DCTLM70 go to the unknown-SKU message here.
                Dim wReg As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                wReg.Url = URL
                Dim sReturnedString As String = String.Empty
                Try
                    Select Case ProductSKUAddon
                        Case "DCIMP10"
                            sReturnedString = wReg.Impact10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCSNS10"
                            sReturnedString = wReg.SocialNetworking10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCOLP10"
                            sReturnedString = wReg.OpportunityListPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCTLP10"
                            sReturnedString = wReg.TaskListPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCCLP10"
                            sReturnedString = wReg.LanraTix10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCCVP10"
                            sReturnedString = wReg.CalendarViewPlus10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10"
                            sReturnedString = wReg.GallanexToolkit10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.R"
                            sReturnedString = wReg.GallanexToolkit10RunTimeRegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.L"
                            sReturnedString = wReg.GallanexToolkit10LiteRegisterProduct(Contact, email, SerialNumber)
                        Case "DCDIT10.V"
                            sReturnedString = wReg.GallanexToolkit10VisualRegisterProduct(Contact, email, SerialNumber)
                        Case "DCTAP10"
                            sReturnedString = wReg.TheAssociator10RegisterProduct(Contact, email, SerialNumber)
                        Case "DCPWM10"
                            sReturnedString = wReg.ProjectManager10RegisterProduct(Contact, email, SerialNumber)
                        Case Else
                            MessageBox.Show("Gallanex:Common:WebService:Register:Unknown SKU =" & ProductSKUAddon)
                            Return False
                    End Select
                Catch ex1 As Exception
                    Try
                        sReturnedString = ex1.Message
                    Catch
                    End Try
                End Try
                If Len(sReturnedString) <> 8 Then
                    Dim mRegisterError As New frmRegisterError
                    Dim sInstallationCode As String = String.Empty
                    Try
                        mRegisterError.Label1.Text = sReturnedString
                        While sInstallationCode.Length <> 8
                            sInstallationCode = Now.ToString.GetHashCode.ToString("x").ToUpper
                        End While
                        mRegisterError.lblInstallCode.Text = "Installation Code = " & sInstallationCode
                    Catch ex1 As Exception
                    End Try
                    mRegisterError.ShowDialog()
                    sReturnedString = mRegisterError.txtActivationCode.Text.Trim
                    Dim sActivationCode As String = mRegisterError.txtInstallCode.Text.Trim
                    If GetCheckString(sInstallationCode) <> sActivationCode Then
                        MessageBox.Show("Install code NOT correct." & vbCrLf & vbCrLf & sActivationCode, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If Len(sReturnedString) <> 8 Then
                        MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & sReturnedString, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                If sReturnedString = GetCheckString(SerialNumber) Then
                    _RegKeyWritable.SetValue("Contact", Contact)
                    _RegKeyWritable.SetValue("Email", email)
                    _RegKeyWritable.SetValue("ProductCode", Gallanex.Common.Utilities.Security.Encrypt(SerialNumber & sReturnedString))
                    _RegKeyWritable.SetValue("ActivationCode", Gallanex.Common.Utilities.Security.Encrypt(sReturnedString & SerialNumber))
                    _RegKeyWritable.SetValue("DateLastUsed", Gallanex.Common.Utilities.Security.Encrypt(SerialNumber))
                    _RegKeyWritable.SetValue("DateFirstUsed", Gallanex.Common.Utilities.Security.Encrypt(sReturnedString))
                    MessageBox.Show("Congratulations! Your software is now registered.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & sReturnedString, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

        Catch exRegKey As Exception
            ' Any error not handled inside either branch, including a missing writable handle, is
            ' logged with the contact and email and reported as failure.
            LogError.Write(exRegKey, "Register Contact=" & Contact & vbCrLf & "email=" & email)
            Return False
        End Try
    End Function

#End Region
#Region "  Static Methods - Security - Public"
    ''' <summary>
    ''' Thin wrappers so callers outside the library can use the same helper that produced the
    ''' stored registry values.
    ''' </summary>
    Public Shared Function Decrypt(ByVal sString As String) As String
        Return Gallanex.Common.Utilities.Security.Decrypt(sString)
    End Function
    Public Shared Function Encrypt(ByVal sString As String) As String
        Return Gallanex.Common.Utilities.Security.Encrypt(sString)
    End Function

#End Region

#Region "  Static Methods - Security - Friend"
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String
        'Returns a XXXXXXXX check string - traps errors so no error will return to parent.
        Try
            ' Takes the character codes of the first eight characters in the order 3,6,4,7,5,1,8,2
            ' and concatenates them as decimal text. Input shorter than 8 characters, or Nothing,
            ' throws and falls to the Catch.
            Dim A As String = CStr(Asc(ProductCode.Substring(2, 1)))
            Dim B As String = CStr(Asc(ProductCode.Substring(5, 1)))
            Dim C As String = CStr(Asc(ProductCode.Substring(3, 1)))
            Dim D As String = CStr(Asc(ProductCode.Substring(6, 1)))
            Dim E As String = CStr(Asc(ProductCode.Substring(4, 1)))
            Dim F As String = CStr(Asc(ProductCode.Substring(0, 1)))
            Dim G As String = CStr(Asc(ProductCode.Substring(7, 1)))
            Dim H As String = CStr(Asc(ProductCode.Substring(1, 1)))

            ' For "ABCDEFGH" the codes are 67,70,68,71,69,65,72,66, which gives
            ' "6770687169657266". Codes below 100 give 2 digits each, so ASCII input yields at
            ' least 16 digits.
            Dim strTemp As String = A & B & C & D & E & F & G & H

            ' Output positions alternate between a single digit copied from strTemp and a
            ' two-digit slice, which is turned into a letter.
            Dim F1 As String = strTemp.Substring(0, 1)
            Dim G1 As String
            ' A two-digit slice from 65 to 90 becomes the matching uppercase letter A to Z; any
            ' other value becomes "9". In the example, "77" gives "M".
            If Val(strTemp.Substring(1, 2)) >= 65 AndAlso Val(strTemp.Substring(1, 2)) <= 90 Then
                G1 = Chr(CInt(strTemp.Substring(1, 2))).ToString
            Else
                G1 = "9"
            End If
            Dim H1 As String = strTemp.Substring(3, 1)
            Dim I1 As String
            If Val(strTemp.Substring(3, 1)) >= 65 AndAlso Val(strTemp.Substring(3, 1)) <= 90 Then
                I1 = Chr(CInt(strTemp.Substring(4, 2))).ToString
            Else
                I1 = "9"
            End If
            Dim J1 As String = strTemp.Substring(6, 1)
            Dim K1 As String
            ' In the example the slice at 7 is "16", which is outside the letter range, so K1 is
            ' "9".
            If Val(strTemp.Substring(7, 2)) >= 65 AndAlso Val(strTemp.Substring(7, 2)) <= 90 Then
                K1 = Chr(CInt(strTemp.Substring(7, 2))).ToString
            Else
                K1 = "9"
            End If
            Dim L1 As String = strTemp.Substring(9, 1)
            Dim M1 As String
            ' In the example the slice at 10 is "65", so M1 is "A".
            If Val(strTemp.Substring(10, 2)) >= 65 AndAlso Val(strTemp.Substring(10, 2)) <= 90 Then
                M1 = Chr(CInt(strTemp.Substring(10, 2))).ToString
            Else
                M1 = "9"
            End If
            ' The example yields "6"+"M"+"0"+"9"+"7"+"9"+"9"+"A" = "6M09799A", always 8 characters
            ' on success.
            Return F1 & G1 & H1 & I1 & J1 & K1 & L1 & M1
        Catch
            ' This failure text is 14 characters long, so it fails every 8-character length test
            ' that callers apply.
            Return "GetCheckString"
        End Try
    End Function
#End Region

#Region "  Misc"
    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file. It returns True on success; on
    ''' failure it returns False and puts the exception message in ErrInfo.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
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
#End Region

End Class
