' Tracks a product's trial and registration state on one machine and shows the matching dialogs.
' The constructor fills shared fields, picks an encryption salt and loads or creates a one-row
' RegistrationDataTable stored as XML. Alongside it sits a marker file that holds the encrypted
' trial end date. The mode methods check the stored serial against GetCheckString and a
' web-service fingerprint, and otherwise compare GraceDateAddon with today to choose Trial or
' Expired. RegisterTrial, RegisterSerialNumber and ExtendTrial change the row and rewrite the XML.
' Every member reads the shared fields, so the constructor must run first.
Imports System.IO
Imports Gallanex.Common.Utilities

'Summary: Registration class helps with the generation and safe guard of registration information.

Partial Class Registration

    Friend Shared _cContact As Object
    ''' <summary>
    ''' Key for every Security.Encrypt and Decrypt call on stored values. It stays empty until the
    ''' constructor sets it, so values encrypted before then cannot be read back with the salt
    ''' chosen later.
    ''' </summary>
    Friend Shared SaltValue As String = String.Empty

    Friend Shared _CompanyName As String = "Gallanex Computing"
    Friend Shared ReadOnly Property CompanyName As Object
        Get
            Return _CompanyName
        End Get
    End Property
    Friend Shared _CompanyPhone As String = "+1 555 010 0199"
    Friend Shared ReadOnly Property CompanyPhone As Object
        Get
            Return _CompanyPhone
        End Get
    End Property
    ''' <summary>
    ''' Trial length in days. It sets every new grace date to today plus this many days, is the
    ''' limit for the clock-change check in the mode methods, and caps the days shown by
    ''' DisplayNagScreen.
    ''' </summary>
    Friend Shared _GraceDaysAddon As Integer = 30
    Friend Shared ReadOnly Property GraceDaysAddon As Integer
        Get
            Return _GraceDaysAddon
        End Get
    End Property
    ''' <summary>
    ''' Single-row table, and every reader uses Rows(0). The constructor creates it, so shared
    ''' members such as RegisterTrial or GraceDateAddon throw a null reference if no instance was
    ''' built first.
    ''' </summary>
    Friend Shared RegTable As RegistrationDataTable
    Friend Shared _GraceDateAddon As Date
    Friend Shared ReadOnly Property GraceDateAddon() As Date
        Get
            ' The fallback value is built on every read, whether or not it is used: today plus
            ' GraceDaysAddon as a short date string, encrypted with the current salt.
            Dim strGrace As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString, SaltValue)
            Try
                ' The marker is written only when it is missing, so an existing marker keeps its
                ' first date. CreateRegTableNameandPath reuses that value, so deleting only the
                ' XML file does not start a new trial.
                If File.Exists(RegTrialMarkerNameAndPath) = False Then
                    Dim objWriter As System.IO.StreamWriter
                    objWriter = New System.IO.StreamWriter(RegTrialMarkerNameAndPath)
                    objWriter.Write(strGrace)
                    objWriter.Close()
                End If
                ' The returned date comes from the table's ProductCodeID and not from the marker.
                ' An empty table, a failed decrypt or an unparsable date throws and reaches the
                ' catch below.
                Return Date.Parse(Gallanex.Common.Utilities.Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductCodeID")), SaltValue))
            Catch ex As Exception
                ' Inner failures are swallowed so that a marker write blocked by permissions still
                ' lets the table be repaired below.
                Try
                    If File.Exists(RegTrialMarkerNameAndPath) Then
                        File.Delete(RegTrialMarkerNameAndPath)
                    End If
                    Dim objWriter As System.IO.StreamWriter
                    objWriter = New System.IO.StreamWriter(RegTrialMarkerNameAndPath)
                    objWriter.Write(strGrace)
                    objWriter.Close()
                Catch exInner As Exception
                End Try
                ' The table gets the fresh encrypted date and is saved at once, so this getter has
                ' side effects: each read can rewrite both files.
                RegTable.Rows(0).Item("ProductCodeID") = strGrace
                RegTable.WriteXml(RegTableNameAndPath)
                ' Example: with 30 grace days and an unreadable stored value, the getter returns
                ' today plus 30 and later reads return that same date from the repaired row.
                Return CDate(Gallanex.Common.Utilities.Security.Decrypt(strGrace, SaltValue))
            End Try
        End Get
    End Property
    Friend Shared ReadOnly Property GraceDaysRemainingAddon() As Integer
        Get
            ' DateDiff counts whole days from today to the grace date. For example, a grace date
            ' 12 days ahead gives 12, and one 3 days past gives -3.
            Dim intDaysRemaining As Integer = CInt(DateDiff(DateInterval.Day, Date.Today, GraceDateAddon))
            ' Zero and negative counts both become 0, so an expired trial reads as 0 days left.
            Return CInt(IIf(intDaysRemaining < 1, 0, intDaysRemaining))
        End Get
    End Property
    ''' <summary>
    ''' Full path of the registration XML. The constructor sets it, and ExtendTrial, RegisterTrial,
    ''' RegisterSerialNumber and GraceDateAddon write to it.
    ''' </summary>
    Friend Shared RegTableNameAndPath As String = String.Empty
    ''' <summary>
    ''' Returns the data path where registration info like HostID is stored
    ''' </summary>
    ''' <param name="AssemblyInfo_FileNamePlugin">Name of plugin</param>
    ''' <returns>strPath where the data and registration files are stored</returns>
    ''' <remarks>empty string on error</remarks>
    Public Shared Function GetRegistrationDataPath(ByVal AssemblyInfo_FileNamePlugin As String) As String
        Try
            Dim strPath As String = String.Empty
            ' Machine-wide application data folder plus a fixed folder and the plugin name, ending
            ' in a separator because the constructor appends the file name directly.
            strPath = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\\" & AssemblyInfo_FileNamePlugin & "\"
            ' In a terminal-server session the per-user roaming application data folder replaces
            ' the machine-wide one, so each remote user keeps separate registration files.
            If SystemInformation.TerminalServerSession = True Then
                strPath = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\\" & AssemblyInfo_FileNamePlugin & "\"
            End If
            Return strPath
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationDataPath")
        End Try
        ' Reached only after an exception has been logged. Callers that join a file name to the
        ' result then get a bare file name.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Sent as text to the web service by RegisterSerialNumber, so its enum names form part of the
    ''' registration request.
    ''' </summary>
    Friend Shared _PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Enabled
    Public Shared Property PluginMode() As GallanexEnumorators.PluginMode
        Get
            Return _PluginMode
        End Get
        Set(ByVal value As GallanexEnumorators.PluginMode)
            _PluginMode = value
        End Set
    End Property

    ''' <summary>
    ''' Defines the registration SKU for the host application.
    ''' </summary>
    Friend Shared _ProductSKUAddon As String = String.Empty
    Public Shared Property ProductSKUAddon() As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal value As String)
            _ProductSKUAddon = value
        End Set
    End Property


    ''' <summary>
    ''' The version of the host application.
    ''' </summary>
    Friend Shared _ProductVersionAddon As String = String.Empty
    Public Shared Property ProductVersionAddon() As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal value As String)
            _ProductVersionAddon = value
        End Set
    End Property

    ''' <summary>
    ''' The RegisterFile defines the name of the file that will be utilized to sustain
    ''' the registration of any trial periods in effect. This saves users from deleting the 
    ''' c:\ProgramData\Gallanex Impact V5 "RegisterFile.dll". If the file is deleted to escape the current trial
    ''' period, a new Trial period of (the current GraceDaysAddon) will exist.
    ''' </summary>
    Friend Shared _RegisterFileAddon As String = String.Empty
    Public Shared Property RegisterFileAddon() As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal value As String)
            _RegisterFileAddon = value
        End Set
    End Property
    ''' <summary>
    ''' Path of the trial marker file: the constructor's marker folder plus sRegFile. ExtendTrial
    ''' deletes it to allow a new grace period.
    ''' </summary>
    Friend Shared RegTrialMarkerNameAndPath As String = String.Empty

    ''' <summary>
    ''' The Name of the application
    ''' </summary>
    Friend Shared _ProductNameAddon As String = String.Empty
    Public Shared Property ProductNameAddon() As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property
    ''' <summary>
    ''' Provides an expanded name for your solution.
    ''' </summary>
    Friend Shared _ProductTitleAddon As String = String.Empty
    Public Shared Property ProductTitleAddon() As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal value As String)
            _ProductTitleAddon = value
        End Set
    End Property

    ''' <summary>
    ''' The image that is to display in the registration screen
    ''' </summary>
    Friend Shared _ProductImageAddon As Bitmap
    Public Shared Property ProductImageAddon() As Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal value As Bitmap)
            _ProductImageAddon = value
        End Set
    End Property

    ''' <summary>
    ''' Description of Product.
    ''' </summary>
    Friend Shared _ProductDescriptionAddon As String = String.Empty
    Public Shared Property ProductDescriptionAddon() As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal value As String)
            _ProductDescriptionAddon = value
        End Set
    End Property
    ''' <summary>
    '''  False on default, if set to true, the trial registration succeeds when the web service cannot be reached.
    ''' </summary>
    Friend Shared _AllowNoWebRegistrationAddon As Boolean = False
    Public Shared Property AllowNoWebRegistrationAddon() As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal value As Boolean)
            _AllowNoWebRegistrationAddon = value
        End Set
    End Property
    ''' <summary>
    ''' An empty value makes RegisterTrial and RegisterSerialNumber use the web service proxy's
    ''' default address. Any other value replaces the proxy's Url.
    ''' </summary>
    Friend Shared _URL As String = String.Empty
    Public Shared Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property
    ''' <summary>
    ''' Start web browser with this URL 
    ''' </summary>
    Friend Shared _WebHomePageAddon As String = String.Empty
    Public Shared Property WebHomePageAddon() As String
        Get
            Return _WebHomePageAddon
        End Get
        Set(ByVal value As String)
            _WebHomePageAddon = value
        End Set
    End Property
    ''' <summary>
    ''' True if this is BETA mode 
    ''' </summary>
    Friend Shared _BetaReleaseAddon As Boolean = False
    Public Shared Property BetaReleaseAddon() As Boolean
        Get
            Return _BetaReleaseAddon
        End Get
        Set(ByVal value As Boolean)
            _BetaReleaseAddon = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies that this version is NetWork. Meaning that a Special Serial Key is required to Run. 
    ''' </summary>
    Friend Shared _NetWorkVersionAddon As Boolean = False
    Public Shared Property NetWorkVersionAddon() As Boolean
        Get
            Return _NetWorkVersionAddon
        End Get
        Set(ByVal value As Boolean)
            _NetWorkVersionAddon = value
        End Set
    End Property

    ''' <summary>Registration New is initiated first when using any Registration Method.</summary>
    ''' <param name="cContact">The (Me) designator is used to tell which Contact in ACT! is running the solution.</param>
    ''' <param name="sImage">The Product Image is presented in the Registration form.</param>
    ''' <param name="sProductSKU">Must match your solutions SKU serial number.</param>
    ''' <param name="sProductVersion">Simply match the version of the solution you are building.</param>
    ''' <param name="sProductName">The Product Name is presented in the Registration form.</param>
    ''' <param name="sProductTitle">Subjective</param>
    ''' <param name="sRegFile">The name of this file might be unique to your solution. Example    Dim sREGNAME As String="GallanexCept.dll" The extension is not important since it is transient.</param>
    ''' <param name="sDescription">Current description of the product.</param>
    ''' <param name="sWebHomePage">Start Web Browser with this URL.</param>
    ''' <param name="lBetaRelease">Specifies that this version is Beta.</param>
    ''' <param name="lNetWorkVersion">Specifies that this version is NetWork. Meaning that a Special Serial Key is required to Run.</param>
    Public Sub New(ByVal cContact As Object, _
        ByVal sImage As Bitmap, _
        ByVal PluginMode As GallanexEnumorators.PluginMode, _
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
        ' Each argument goes into a shared field, so the most recently built instance sets the
        ' values that every instance and all shared members see.
        MyBase.New()
        _cContact = cContact
        ProductImageAddon = sImage
        Registration.PluginMode = PluginMode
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
            ' The data path must already end with a separator, because the file name is joined
            ' without one. GetRegistrationDataPath returns paths in that form.
            RegTableNameAndPath = RegistrationDataPath & "RegistrationDataHost.xml"
            RegTrialMarkerNameAndPath = RegistrationMarkerDataPathPath & sRegFile
            ' Both folders are created before any file access, since the salt, table and marker
            ' steps below all write to them.
            If IO.Directory.Exists(Computer.JustPath(RegistrationDataPath)) = False Then
                IO.Directory.CreateDirectory(Computer.JustPath(RegistrationDataPath))

            End If
            If IO.Directory.Exists(Computer.JustPath(RegTrialMarkerNameAndPath)) = False Then
                IO.Directory.CreateDirectory(Computer.JustPath(RegTrialMarkerNameAndPath))
            End If

            Try
                ' An optional salt file under the application's startup folder. When it exists its
                ' text becomes the salt, so every session on that installation decrypts with the
                ' same key.
                Dim f As String = Application.StartupPath & "\Plugins\Gallanex Computing\ServerSalt.txt"

                If File.Exists(f) Then
                    SaltValue = Computer.GetTextFromFile(f)
                Else
                    Try
                        If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                            ' Dispatch uses the first three letters of SessionName in upper case.
                            ' A value shorter than three characters makes Substring throw, which
                            ' leads to the catch further down.
                            Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                                Case "ICA"
                                    Try
                                        SaltValue = Computer.GetProcessorId()
                                    Catch ex As Exception
                                        SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                                    End Try
                                    ' For ICA sessions the salt is saved to the salt file, which
                                    ' is then read on later runs in place of each processor's own
                                    ' id.
                                    Computer.SaveTextToFile(SaltValue, f)
                                Case "RDP"
                                    Try
                                        ' RDP on a server OS persists the salt the way ICA does.
                                        ' On a client OS it uses the processor id without saving
                                        ' it.
                                        If OSInfo.GetIsOSServer Then
                                            Try
                                                SaltValue = Computer.GetProcessorId()
                                            Catch ex As Exception
                                                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                                            End Try
                                            Computer.SaveTextToFile(SaltValue, f)
                                        Else
                                            SaltValue = Computer.GetProcessorId()
                                        End If
                                    Catch ex As Exception
                                        ' If the server check throws, the processor id is used
                                        ' without saving. A failure here goes to the outer catch
                                        ' and the fixed literal.
                                        SaltValue = Computer.GetProcessorId()
                                    End Try
                                Case "CON"
                                    SaltValue = Computer.GetProcessorId()
                                Case Else
                                    SaltValue = Computer.GetProcessorId()
                            End Select
                        Else
                            SaltValue = Computer.GetProcessorId()
                        End If
                    Catch ex As Exception
                        ' Reached when reading SessionName fails. The same server test applies: a
                        ' server persists the salt and other systems use the processor id alone.
                        If OSInfo.GetIsOSServer Then
                            Try
                                SaltValue = Computer.GetProcessorId()
                            Catch ex2 As Exception
                                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                            End Try
                            Computer.SaveTextToFile(SaltValue, f)
                        Else
                            SaltValue = Computer.GetProcessorId()
                        End If
                        LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                    End Try
                End If
            Catch Ex As Exception
                ' Any failure left unhandled above, including a failed save of the salt file,
                ' leaves the fixed literal as the salt.
                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
            End Try

            ' The table is built only after the salt and the marker path exist, because
            ' CreateRegTableNameandPath encrypts with the salt and reads the marker.
            RegTable = New RegistrationDataTable

            If IO.File.Exists(RegTableNameAndPath) Then
                RegTable.ReadXml(RegTableNameAndPath)
            Else
                CreateRegTableNameandPath() 'Create a default RegTable
            End If
        Catch ex As Exception
            ' Failures are only logged, so the object can exist with an empty or missing table.
            ' Later Rows(0) reads then throw inside each caller's own handler.
            LogError.Write(ex, "Registration:New")
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the registered serial number is licensed to this computer
    ''' </summary>
    Private Function CheckFingerPrint() As Boolean
        Dim objLog As New LogFile(True)
        objLog.Write("CheckFingerPrint Before ")
        Try
            objLog.Write("CheckFingerPrint Before Serial Number")
            Dim strSerialNumber As String = CStr(RegTable.Rows(0).Item("SerialNumber"))
            ' With no serial stored there is nothing to compare with the server, so the check
            ' passes and the mode methods decide by their key comparison and grace date.
            If strSerialNumber = String.Empty Then
                Return True
            End If
            objLog.Write("CheckFingerPrint After Serial Number ")

            Try
                objLog.Write("CheckFingerPrint Before SessionName")
                ' Citrix ICA and RDP sessions skip the fingerprint comparison, because many users
                ' share one host there.
                If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA"
                            objLog.Write("CheckFingerPrint ICA = TRUE")
                            Return True
                        Case "RDP"
                            objLog.Write("CheckFingerPrint RDP = TRUE")
                            Return True
                    End Select
                End If
                objLog.Write("CheckFingerPrint After SessionName")
            Catch ex As Exception
                objLog.Write("CheckFingerPrint Before SessionNameEx")
                If OSInfo.GetIsOSServer Then
                    Return True
                End If
                objLog.Write("CheckFingerPrint After SessionNameEx")
                LogError.Write(ex, "CheckFingerPrint:GetEnvironmentVariable:SessionName")
            End Try

            objLog.Write("CheckFingerPrint Before GetFingerprint")
            ' The local fingerprint is compared with the one the web service holds for this
            ' serial. Both are trimmed, so surrounding spaces do not cause a mismatch.
            Dim strFingerPrint As String = Gallanex.Common.Utilities.FingerPrintSecurity.FingerPrint.Value
            objLog.Write("CheckFingerPrint After GetFingerprint ")
            Dim strFingerPrintRemote As String = String.Empty
            objLog.Write("CheckFingerPrint Before ImpactV5GetFingerPrint")
            Dim WebsService As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            strFingerPrintRemote = WebsService.ImpactV5GetFingerPrint(strSerialNumber)
            objLog.Write("CheckFingerPrint After ImpactV5GetFingerPrint")
            objLog.Write("CheckFingerPrint Before CheckRegisteredFingerPrint")
            If strFingerPrintRemote.Trim = strFingerPrint.Trim Then
                objLog.Write("CheckFingerPrint True CheckRegisteredFingerPrint")
                objLog.Close()
                Return True
            End If
            ' A mismatch tells the user the serial is bound to another computer and returns False,
            ' so the mode methods fall through to the trial and grace checks.
            MessageBox.Show("Serial number " & strSerialNumber & " is currently licensed on a different computer and can not be used on this computer." & vbCr & vbCr & "You may re-register it to this computer but the other computer will expire.", "Impact Registration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objLog.Write("CheckFingerPrint False CheckRegisteredFingerPrint")
            objLog.Close()
            Return False
        Catch ex As Net.WebException
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CheckFingerPrint")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Fill table with current values
    ''' </summary>
    Private Sub CreateRegTableNameandPath()
        Try
            ' Clearing first keeps the one-row invariant when ExtendTrial rebuilds the table.
            RegTable.Rows.Clear()
            Dim RegTableRow As DataRow = RegTable.NewRow
            RegTableRow("ProductSKU") = ProductSKUAddon
            ' Before registration ProductID holds the encrypted SKU. RegisterSerialNumber later
            ' replaces it with the encrypted key that the mode methods compare with GetCheckString
            ' of the serial.
            RegTableRow("ProductID") = Gallanex.Common.Utilities.Security.Encrypt(ProductSKUAddon, SaltValue)
            ' A new GUID is made only here, so HostID stays fixed until the table is rebuilt.
            ' RegisterSerialNumber sends it to the web service.
            RegTableRow("HostID") = System.Guid.NewGuid.ToString
            RegTableRow("HostFingerprint") = Gallanex.Common.Utilities.FingerPrintSecurity.FingerPrint.Value
            RegTableRow("HostName") = Net.Dns.GetHostName
            ' The first address the DNS lookup of the host name returns. An empty list throws, and
            ' the catch leaves the table cleared and unsaved.
            RegTableRow("HostEntry") = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList(0).ToString
            ' If a marker already exists its encrypted date is reused, so rebuilding the table
            ' keeps the trial end date. Only when the marker is absent does a new date of today
            ' plus GraceDaysAddon start.
            If File.Exists(RegTrialMarkerNameAndPath) Then
                RegTableRow("ProductCodeID") = Computer.GetTextFromFile(RegTrialMarkerNameAndPath)
            Else
                RegTableRow("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays(GraceDaysAddon).ToShortDateString, SaltValue)
            End If
            RegTableRow("SerialNumber") = String.Empty
            RegTableRow("Address") = String.Empty
            RegTableRow("City") = String.Empty
            RegTableRow("Company") = String.Empty
            RegTableRow("Contact") = String.Empty
            RegTableRow("Country") = String.Empty
            RegTableRow("Email") = String.Empty
            RegTableRow("Phone") = String.Empty
            RegTableRow("PostalCode") = String.Empty
            RegTableRow("State") = String.Empty
            RegTable.Rows.Add(RegTableRow)
            ' Saving at once means the next constructor call reads this row from disk instead of
            ' building it again.
            RegTable.WriteXml(RegTableNameAndPath)
        Catch ex As Exception
            LogError.Write(ex, "CreateRegTableNameandPath")
        End Try
    End Sub

    ''' <summary>
    ''' 			Return Product Mode GetRegistrationModeProduct 
    ''' 		</summary>
    ''' 		<param name="ACTAPP">ACTAPP variable from the main goes here</param>
    ''' 		<returns>Return Product Mode</returns>
    Public Function GetRegistrationModeProduct(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As Product.Mode
        Try
            Try
                ' Registered requires both a passing fingerprint check and GetCheckString of the
                ' stored serial equal to the decrypted ProductID. Any exception in this block is
                ' swallowed, so the method goes on to the trial checks.
                If CheckFingerPrint() = True Then
                    If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Gallanex.Common.Utilities.Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                        Return Product.Mode.Registered
                    End If
                End If
            Catch
            End Try
            ' A grace date more than GraceDaysAddon days ahead means the clock was set back. For
            ' example, with 30 grace days, a date 50 days ahead gives 50 > 30. Only the in-memory
            ' row is changed here.
            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                'Somebody played with the System Dates
                RegTable.Rows(0).Item("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If
            ' GraceDateAddon is read again here, and each read can rewrite the files. A grace date
            ' equal to today still counts as Trial.
            If GraceDateAddon >= Now.Date Then
                ' The nag dialog receives Trial or Expired and may return a different mode, such
                ' as Registered after the user activates.
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Trial, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Expired, ACTAPP, ShowActivatePanel)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            ' Any error outside the swallowed registration check is logged and the product is
            ' treated as expired.
            Return Product.Mode.Expired
        End Try
    End Function

    ''' <summary>
    ''' 			Return Product Mode GetRegistrationMode 
    ''' 		</summary>
    ''' 		<param name="ACTAPP">ACTAPP variable from the main goes here</param>
    ''' 		<returns>Return Product Mode</returns>
    Public Function GetRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            Try
                ' Same flow as GetRegistrationModeProduct, but it returns
                ' GallanexEnumorators.ProductMode directly.
                If CheckFingerPrint() = True Then
                    If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Gallanex.Common.Utilities.Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                        Return GallanexEnumorators.ProductMode.Registered
                    End If
                End If
            Catch
            End Try
            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                'Somebody played with the System Dates
                RegTable.Rows(0).Item("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If
            If GraceDateAddon >= Now.Date Then
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Trial, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Expired, ACTAPP, ShowActivatePanel)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return GallanexEnumorators.ProductMode.Expired
        End Try
    End Function

    ''' <summary>
    ''' Return Product Mode 
    ''' </summary>
    ''' <param name="ACTAPP">ACTAPP variable from the main goes here</param>
    ''' <returns>Return Product Mode</returns>
    Public Function GetRegistrationModeNoSplashScreen(ByVal ACTAPP As Object) As GallanexEnumorators.ProductMode
        Try
            Try
                If CheckFingerPrint() = True Then
                    If GetCheckString(CStr(RegTable.Rows(0).Item("SerialNumber"))) = Gallanex.Common.Utilities.Security.Decrypt(CStr(RegTable.Rows(0).Item("ProductID")), SaltValue) Then
                        Return GallanexEnumorators.ProductMode.Registered
                    End If

                End If
            Catch
            End Try
            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                'Somebody played with the System Dates
                RegTable.Rows(0).Item("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If
            ' Same decision as the other mode methods, but no dialog is shown, so the result is
            ' just the grace date compared with today.
            If GraceDateAddon >= Now.Date Then
                Return GallanexEnumorators.ProductMode.Trial
            Else
                Return GallanexEnumorators.ProductMode.Expired
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationModeNoSplashScreen")
            Return GallanexEnumorators.ProductMode.Expired
        End Try
    End Function


    ''' <summary>
    ''' Returns true or false depending if the current host has been registered.
    ''' </summary>
    ''' <returns>Returns true (<b>the host is registered</b>) or false(<b>the host has not been registered</b>)</returns>
    ''' <remarks>This memeber tests the values of the RegTable, if any values are present "anything", then the 
    ''' trial form has been completed.</remarks>
    Public Function isTrialRegistered() As Boolean
        ' Email is filled only by RegisterTrial and RegisterSerialNumber, so a non-empty value
        ' means one of them has completed.
        If RegTable.Rows(0).Item("Email") = String.Empty Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Enum Mode NagForm 
    ''' 		</summary>
    ''' 		<param name="eProductMode">Product Mode Enum goes here</param>
    ''' 		<param name="ACTAPP">ACTAPP variable from the main goes here</param>
    ''' 		<param name="ShowActivatePanel">if set to false, only the tabProductActions panel will be hidden, The other panels (including Activate)will remain in actions, shifting down to the actions label</param>
    ''' 		<remarks>Build the Nag Form with this information 
    ''' 		Optional parameter, ShowActivatePanel as Boolean
    ''' 		True by default, if set to false, only the tabProductActions panel will be hidden,
    ''' 		The other panels (including Activate)will remain in actions, shifting down to 
    ''' 		the actions label</remarks>
    Friend Function DisplayNagScreen(ByVal eProductMode As GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            ' The form receives this instance, so it can call back into registration methods such
            ' as ExtendTrial and RegisterSerialNumber.
            Dim frm As New frmNagRegistration(ACTAPP, ShowActivatePanel, Me)
            ' The mode is set on frmNagRegistration before the dialog opens and read back after it
            ' closes. This lets the dialog change the result.
            frmNagRegistration.ProductMode = eProductMode
            ' ACTAPP is cast to Form to own the modal dialog. If it is not a Form the cast throws
            ' and the message-box fallback below runs.
            frm.ShowDialog(CType(ACTAPP, Form))
            Return frmNagRegistration.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            ' Fallback when the dialog cannot be shown. For example, with 30 grace days a date 45
            ' days ahead is shown as 30, and one 2 days past as 0.
            Dim intDaysRemaining As Integer = CInt(DateDiff(DateInterval.Day, Date.Today, GraceDateAddon))
            If intDaysRemaining > GraceDaysAddon Then
                intDaysRemaining = GraceDaysAddon
            ElseIf intDaysRemaining < 0 Then
                intDaysRemaining = 0
            End If
            MessageBox.Show(intDaysRemaining.ToString & " day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' The mode passed in is returned unchanged, because no dialog could change it.
            Return eProductMode
        End Try
    End Function

    ''' <summary>
    ''' 			RegisterTrial registers the trial with the web service and stores the contact details.
    ''' 		</summary>
    ''' 		<returns>Return Boolean</returns>
    ''' 		<remarks>See Registration Class for definitions</remarks>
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

            ' The two branches differ only in whether the proxy's Url is replaced by the URL
            ' property.
            If URL = String.Empty Then
                Dim result As String
                Dim WebsService As New Gallanex.Common.WebService.WebRegistration.WebRegistration

                result = WebsService.TrialRegistration(SKU, Version, Contact, _
                                                        Email, Company, Phone, Address, _
                                                        City, State, PostalCode, _
                                                        Country, ProductVersion, ProductName, _
                                                        ProductText, PADFileToOpen, _
                                                        UserCountAvailable, UserCountDatabase, _
                                                        PluginDLLFiles, TrackCode, ResellerID)

                ' The contact fields are stored only after the service call returns, so a
                ' WebException leaves the table unchanged.
                RegTable.Rows(0).Item("Contact") = Contact
                RegTable.Rows(0).Item("Email") = Email
                RegTable.Rows(0).Item("Company") = Company
                RegTable.Rows(0).Item("Phone") = Phone
                RegTable.Rows(0).Item("Address") = Address
                RegTable.Rows(0).Item("City") = City
                RegTable.Rows(0).Item("State") = State
                RegTable.Rows(0).Item("PostalCode") = PostalCode
                RegTable.Rows(0).Item("Country") = Country
                ' Saving makes isTrialRegistered report True from the next load, because Email is
                ' now filled.
                RegTable.WriteXml(RegTableNameAndPath)
            Else
                Dim result As String
                Dim WebsService As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                WebsService.Url = URL
                result = WebsService.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)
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
        Catch WebEx As Net.WebException
            If AllowNoWebRegistrationAddon = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any other failure, most often a denied XML write, is reported as a permissions
            ' problem showing the table path, then logged, and the method returns False.
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denied." & vbCr & _
                            "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
                            "Please log on as the 'Administrator' on this workstation and relaunch ACT!." & _
                            " If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & _
                            vbCr & vbCr & "Roaming Profile path= " & RegTableNameAndPath, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            LogError.Write(ex, "isTrialRegistered ")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Extend the trial using a temporary serial key
    ''' </summary>
    ''' <returns>1 = accepted, 0= canceled, -1 wrong code</returns>
    Friend Function ExtendTrial() As Integer
        Dim ExtendForm As New frmExtend
        Dim strActivateCodeGenerated As String = String.Empty
        ' An Int32 hash as hex has up to eight digits. Values with leading zeros come out shorter,
        ' so the loop repeats until it gets exactly eight characters to show the user.
        Do Until strActivateCodeGenerated.Length = 8 'Make sure we get a good activation Code
            strActivateCodeGenerated = Now.ToString.GetHashCode.ToString("x").ToUpper
        Loop
        ExtendForm.txtActivationCode.Text = strActivateCodeGenerated
        If ExtendForm.ShowDialog = DialogResult.OK Then
            ' The code entered must equal GetCheckString of the displayed code, trimmed and in
            ' upper case. Anything else returns -1 and leaves the files unchanged.
            If Registration.GetCheckString(strActivateCodeGenerated) = ExtendForm.txtExtendsionCode.Text.Trim.ToUpper Then
                Try
                    ' Each delete is wrapped on its own, so a missing or locked file does not stop
                    ' the rest of the reset.
                    File.Delete(Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\" & RegisterFileAddon)
                Catch ex As Exception
                End Try
                Try
                    File.Delete(RegTrialMarkerNameAndPath)
                Catch ex As Exception
                End Try
                Try
                    IO.File.Delete(RegTableNameAndPath)
                Catch ex As Exception
                End Try
                ' With the marker gone, the rebuilt row gets a new grace date of today plus
                ' GraceDaysAddon, which is the extension itself.
                CreateRegTableNameandPath() 'Create a default RegTable
                RegTable.ReadXml(RegTableNameAndPath)
                Return 1
            Else
                Return -1
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' 			RegisterSerialNumber 
    ''' 		</summary>
    ''' 		<param name="Contact">Contact Description goes here</param>
    ''' 		<param name="email">Email Description goes here</param>
    ''' 		<param name="SerialNumber">SerialNumber Description goes here</param>
    ''' 		<returns>Return Boolean</returns>
    Public Function RegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean
        Try
            If URL = String.Empty Then
                Dim strKEY As String = String.Empty
                Dim WebsService As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                Dim bERROR As Boolean = False
                ' A trial write tests access before contacting the service. If the write fails the
                ' XML is deleted while the marker is kept. Only when the delete also fails does
                ' bERROR stop the registration.
                Try
                    RegTable.WriteXml(RegTableNameAndPath)
                Catch ex As Exception
                    Try
                        'Delete the RegistrationDataHost.xml BUT keep the trial marker file
                        'This usually shows up in a ICA or RDP user with no profile path
                        IO.File.Delete(RegTableNameAndPath)
                        bERROR = False
                    Catch exInner As Exception
                        bERROR = True
                    End Try
                End Try
                Dim strFingerPrint As String = Gallanex.Common.Utilities.FingerPrintSecurity.FingerPrint.Value
                Dim strHostname As String = Net.Dns.GetHostName
                ' The first address of this host. Together with the fingerprint, host name and
                ' stored HostID it is sent so the service can bind the serial to this machine.
                Dim strHostEntry As String = Net.Dns.GetHostEntry(strHostname).AddressList(0).ToString
                If bERROR = False Then
                    ' The service returns the eight-character key on success. Any other length is
                    ' taken as an error message and starts the manual activation flow below.
                    strKEY = WebsService.ImpactV5RegisterProduct(Contact, email, SerialNumber, PluginMode.ToString, strFingerPrint, strHostname, strHostEntry, RegTable.Rows(0).Item("HostID").ToString)
                Else
                    MessageBox.Show(ProductNameAddon & " error: Drive or directory access denied." & vbCr & _
                                "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & _
                                "Please log on as the 'Administrator' on this workstation and relaunch ACT!." & _
                                " If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & _
                                vbCr & vbCr & "Roaming Profile path= " & RegTableNameAndPath, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                If Len(strKEY) <> 8 Then 'Must be an error message
                    Dim frm As New frmRegisterError
                    Dim strActivateCodeGenerated As String = String.Empty
                    Try
                        frm.Label1.Text = strKEY
                        ' Same eight-hex-digit installation code as in ExtendTrial, shown so the
                        ' user can obtain the matching codes outside this flow.
                        Do Until strActivateCodeGenerated.Length = 8 'Make sure we get a good activation Code
                            strActivateCodeGenerated = Now.ToString.GetHashCode.ToString("x").ToUpper
                        Loop
                        frm.lblInstallCode.Text = "Installation Code = " & strActivateCodeGenerated
                    Catch ex As Exception

                    End Try
                    frm.ShowDialog()
                    strKEY = frm.txtActivationCode.Text.Trim
                    Dim strInstallationKEY As String = frm.txtInstallCode.Text.Trim

                    ' The manual path needs two codes. The install code must equal GetCheckString
                    ' of the displayed code, and the activation code must have eight characters.
                    If GetCheckString(strActivateCodeGenerated) <> strInstallationKEY Then
                        MessageBox.Show("Install code NOT correct." & vbNewLine & vbNewLine & strInstallationKEY, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If Len(strKEY) <> 8 Then
                        MessageBox.Show("Product code NOT correct." & vbNewLine & vbNewLine & strKEY, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                ' A service key or manual key is accepted only when it equals GetCheckString of
                ' the serial. That is the same relation the mode methods test against the
                ' decrypted ProductID.
                If strKEY = GetCheckString(SerialNumber) Then
                    RegTable.Rows(0).Item("Contact") = Contact
                    RegTable.Rows(0).Item("Email") = email
                    RegTable.Rows(0).Item("SerialNumber") = SerialNumber
                    ' ProductID is stored as the encrypted key, so from the next mode check onward
                    ' GetCheckString(SerialNumber) matches its decrypted value and the mode is
                    ' Registered.
                    RegTable.Rows(0).Item("ProductID") = Gallanex.Common.Utilities.Security.Encrypt(strKEY, SaltValue)
                    RegTable.Rows(0).Item("HostFingerprint") = strFingerPrint
                    RegTable.Rows(0).Item("HostName") = strHostname
                    RegTable.Rows(0).Item("HostEntry") = strHostEntry
                    ' The host details are saved as they were sent to the service, and the XML is
                    ' written before the success message appears.
                    RegTable.WriteXml(RegTableNameAndPath)
                    MessageBox.Show("Congratulations! Your software is now registered.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & vbNewLine & vbNewLine & strKEY, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Else
                Dim websService As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                websService.Url = URL
                Dim strKey As String = String.Empty
                Try
                Catch ex As Exception
                    Try
                        strKey = ex.Message
                    Catch exIn As Exception

                    End Try
                End Try
                ' Same manual activation flow as in the default-address branch, starting from an
                ' empty key.
                If Len(strKey) <> 8 Then 'Must be an error message
                    Dim frm As New frmRegisterError
                    Dim strActivateCodeGenerated As String = String.Empty
                    Try
                        frm.Label1.Text = strKey
                        Do Until strActivateCodeGenerated.Length = 8 'Make sure we get a good activation Code
                            strActivateCodeGenerated = Now.ToString.GetHashCode.ToString("x").ToUpper
                        Loop
                        frm.lblInstallCode.Text = "Installation Code = " & strActivateCodeGenerated
                    Catch ex As Exception

                    End Try
                    frm.ShowDialog()
                    strKey = frm.txtActivationCode.Text.Trim
                    Dim strInstallationKEY As String = frm.txtInstallCode.Text.Trim

                    If GetCheckString(strActivateCodeGenerated) <> strInstallationKEY Then
                        MessageBox.Show("Install code NOT correct." & vbNewLine & vbNewLine & strInstallationKEY, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If Len(strKey) <> 8 Then
                        MessageBox.Show("Product code NOT correct." & vbNewLine & vbNewLine & strKey, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                If strKey = GetCheckString(SerialNumber) Then
                    RegTable.Rows(0).Item("Contact") = Contact
                    RegTable.Rows(0).Item("Email") = email
                    RegTable.Rows(0).Item("ProductCode") = Gallanex.Common.Utilities.Security.Encrypt(SerialNumber & strKey, SaltValue)
                    RegTable.Rows(0).Item("ActivationCode") = Gallanex.Common.Utilities.Security.Encrypt(strKey & SerialNumber, SaltValue)
                    RegTable.Rows(0).Item("DateLastUsed") = Gallanex.Common.Utilities.Security.Encrypt(SerialNumber, SaltValue)
                    RegTable.Rows(0).Item("DateFirstUsed") = Gallanex.Common.Utilities.Security.Encrypt(strKey, SaltValue)
                    MessageBox.Show("Congratulations! Your software is now registered.", ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & vbNewLine & vbNewLine & strKey, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Failures are logged with the contact, email and serial. Callers see only False.
            LogError.Write(ex, "Register Contact=" & Contact & vbNewLine & "email=" & email & vbNewLine & "SerialNumber=" & SerialNumber)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validator Code
    ''' </summary>
    ''' <param name="ProductCode">Code</param>
    ''' <returns>valid string or text</returns>
    ''' <remarks>This method handels the encryption of the product code and other information</remarks>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String
        Try
            ' The ASCII codes of the eight characters are read in the order 2,5,3,6,4,0,7,1 and
            ' joined as decimal text. Input shorter than eight characters throws and returns the
            ' literal below.
            Dim strF As String = Asc(ProductCode.Substring(2, 1)).ToString
            Dim strJ As String = Asc(ProductCode.Substring(5, 1)).ToString
            Dim strM As String = Asc(ProductCode.Substring(3, 1)).ToString
            Dim strP As String = Asc(ProductCode.Substring(6, 1)).ToString
            Dim strT As String = Asc(ProductCode.Substring(4, 1)).ToString
            Dim strX As String = Asc(ProductCode.Substring(0, 1)).ToString
            Dim strB As String = Asc(ProductCode.Substring(7, 1)).ToString
            Dim strD As String = Asc(ProductCode.Substring(1, 1)).ToString
            ' Example for ABCDEFGH: the codes 67,70,68,71,69,65,72,66 join to 6770687169657266.
            ' Characters with codes of 100 or more add three digits and shift every later
            ' position.
            Dim strMSRows As String = strF & strJ & strM & strP & strT & strX & strB & strD

            ' The first digit of the joined codes becomes the first character of the result. In
            ' the example this is 6.
            Dim strKey As String = strMSRows.Substring(0, 1)

            Dim strC As String
            ' A two-digit slice from 65 to 90 becomes that capital letter, and any other value
            ' becomes 9. In the example, 77 gives M at this step and 65 at positions 10–11 gives
            ' A.
            If Val(strMSRows.Substring(1, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(1, 2)) <= 90 Then
                strC = Chr(CInt(strMSRows.Substring(1, 2))).ToString
            Else
                strC = "9"
            End If
            Dim strG As String = strMSRows.Substring(3, 1)
            Dim strE As String
            If Val(strMSRows.Substring(3, 1)) >= 65 AndAlso _
            Val(strMSRows.Substring(3, 1)) <= 90 Then
                strE = Chr(CInt(strMSRows.Substring(4, 2))).ToString
            Else
                strE = "9"
            End If
            Dim strD1 As String = strMSRows.Substring(6, 1)
            Dim strE1 As String
            If Val(strMSRows.Substring(7, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(7, 2)) <= 90 Then
                strE1 = Chr(CInt(strMSRows.Substring(7, 2))).ToString
            Else
                strE1 = "9"
            End If
            Dim strD2 As String = strMSRows.Substring(9, 1)
            Dim strE2 As String
            If Val(strMSRows.Substring(10, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(10, 2)) <= 90 Then
                strE2 = Chr(CInt(strMSRows.Substring(10, 2))).ToString
            Else
                strE2 = "9"
            End If
            ' The result is eight single characters. The example yields 6M09799A, which is the
            ' eight-character form that RegisterSerialNumber and ExtendTrial compare against.
            Return strKey & strC & strG & strE & strD1 & strE1 & strD2 & strE2
        Catch ex As Exception
            ' On any failure the fixed word is returned. It has more than eight characters, so it
            ' cannot equal an eight-character key.
            Return "GetCheckString"
        End Try
    End Function

    ''' <summary>
    ''' Same as GetCheckString but reversed
    ''' </summary>
    ''' <param name="ProductCode"></param>
    ''' <remarks>This code is the same as GetCheckString but reversed</remarks>
    Friend Shared Function GetCheckStringSNFA(ByVal ProductCode As String) As String
        Try
            Dim strF As String = Asc(ProductCode.Substring(2, 1)).ToString
            Dim strJ As String = Asc(ProductCode.Substring(5, 1)).ToString
            Dim strM As String = Asc(ProductCode.Substring(3, 1)).ToString
            Dim strP As String = Asc(ProductCode.Substring(6, 1)).ToString
            Dim strT As String = Asc(ProductCode.Substring(4, 1)).ToString
            Dim strX As String = Asc(ProductCode.Substring(0, 1)).ToString
            Dim strB As String = Asc(ProductCode.Substring(7, 1)).ToString
            Dim strD As String = Asc(ProductCode.Substring(1, 1)).ToString
            Dim strMSRows As String = strF & strJ & strM & strP & strT & strX & strB & strD

            Dim strKey As String = strMSRows.Substring(0, 1)

            Dim strC As String
            If Val(strMSRows.Substring(1, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(1, 2)) <= 90 Then
                strC = Chr(CInt(strMSRows.Substring(1, 2))).ToString
            Else
                strC = "9"
            End If
            Dim strG As String = strMSRows.Substring(3, 1)
            Dim strE As String
            If Val(strMSRows.Substring(3, 1)) >= 65 AndAlso _
            Val(strMSRows.Substring(3, 1)) <= 90 Then
                strE = Chr(CInt(strMSRows.Substring(4, 2))).ToString
            Else
                strE = "9"
            End If
            Dim strD1 As String = strMSRows.Substring(6, 1)
            Dim strE1 As String
            If Val(strMSRows.Substring(7, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(7, 2)) <= 90 Then
                strE1 = Chr(CInt(strMSRows.Substring(7, 2))).ToString
            Else
                strE1 = "9"
            End If
            Dim strD2 As String = strMSRows.Substring(9, 1)
            Dim strE2 As String
            If Val(strMSRows.Substring(10, 2)) >= 65 AndAlso _
                Val(strMSRows.Substring(10, 2)) <= 90 Then
                strE2 = Chr(CInt(strMSRows.Substring(10, 2))).ToString
            Else
                strE2 = "9"
            End If
            ' Each piece is one character, so the result is GetCheckString's result reversed. For
            ' ABCDEFGH it is A99790M6.
            Return strE2 & strD2 & strE1 & strD1 & strE & strG & strC & strKey
        Catch ex As Exception
            Return "GetCheckString"
        End Try
    End Function

    ''' <summary>
    ''' Save text string to file 
    ''' </summary>
    ''' <param name="strData">String to save in file</param>
    ''' <param name="FullPath">String with complete path and name to be written</param>
    ''' <param name="ErrInfo">String returned for use in case of error</param>
    ''' <returns>Boolean Status</returns>
    Public Function SaveTextToFile(ByVal strData As String, _
                                   ByVal FullPath As String, _
                                   Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            ' StreamWriter created with only a path replaces any existing file, so the file ends
            ' up holding strData alone.
            Using objReader As StreamWriter = New StreamWriter(FullPath)
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True
        Catch Ex As Exception
            ' On failure the exception message is passed back through ErrInfo and the method
            ' returns False. No exception reaches the caller.
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function
End Class
