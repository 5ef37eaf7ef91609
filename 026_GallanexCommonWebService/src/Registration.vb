' Keeps a plugin's local licence record: a one-row registration table stored as XML, a trial
' marker file holding an encrypted grace end date, and a per-machine salt used to encrypt stored
' values. The constructor fixes the paths, derives the salt, then loads the table or builds a
' fresh row, possibly seeded from older installations' files. The mode functions return Registered
' only when the serial passes the web service and fingerprint checks and GetCheckString of it
' equals the decrypted ProductID. Otherwise the decrypted ProductCodeID date picks Trial or Nag.
' Registration and account calls go through the web service proxy, whose URL can be overridden.
Imports System.IO
Imports Gallanex.Common.Utilities


Partial Class Registration

    ''' <summary>
    ''' Full path of the registration XML. It is set once in the constructor from the data path plus
    ''' a file name chosen by PluginMode, and it is used by every load, save and delete of the
    ''' table.
    ''' </summary>
    Friend RegTableNameAndPath As String = String.Empty
    ''' <summary>
    ''' Full path of the trial marker file: the marker folder plus RegisterFileAddon. It holds the
    ''' encrypted grace end date written by CreateRegTableNameandPath or GraceDateAddon, and
    ''' ExtendTrial and UnRegisterSerialNumber delete it.
    ''' </summary>
    Friend RegTrialMarkerNameAndPath As String = String.Empty
    ''' <summary>
    ''' Key passed to Security.Encrypt and Decrypt for ProductID and ProductCodeID. It comes from
    ''' ServerSalt.txt or the processor ID, so stored values are always read back with whatever salt
    ''' the current machine and session derive.
    ''' </summary>
    Friend SaltValue As String = String.Empty
    ''' <summary>
    ''' Contact object supplied by the host and used late bound. CreateRegTableNameandPath reads
    ''' fullname, FirstName, lastname and Fields(...) from it when it is not Nothing.
    ''' </summary>
    Friend _cContact As Object
    Friend _CompanyName As String = "Gallanex Computing"
    Friend _CompanyPhone As String = "+1 555 555 0100"
    Friend _GraceDateAddon As DateTime
    ''' <summary>
    ''' Length of the trial in days. It is added to today to form the grace end date, and it is the
    ''' upper bound used when the stored end date is sanity-checked.
    ''' </summary>
    Friend _GraceDaysAddon As Integer = 30
    Public Const RegistrationDataHostXML As String = "RegistrationDataHost.xml"
    ''' <summary>
    ''' File name appended to the older installations' folders when CreateRegTableNameandPath looks
    ''' for data to carry over.
    ''' </summary>
    Public Const RegistrationDataHostImpactXML As String = "RegistrationDataHost.xml"


    ''' <summary>
    ''' The single-row typed table holding the licence record. Most members read Rows(0) directly,
    ''' so they depend on the constructor having loaded or created that row.
    ''' </summary>
    Friend RegTable As RegistrationDataTable
    Public ReadOnly Property RegDataTable() As Registration.RegistrationDataTable
        Get
            ' Exposes the same table instance that the mode functions read and that RegisterTrial
            ' and RegisterSerialNumber update.
            Return RegTable
        End Get
    End Property

    ''' <summary>
    ''' No type is declared, so this property and CompanyPhone return Object holding the fixed
    ''' string.
    ''' </summary>
    Friend ReadOnly Property CompanyName()
        Get
            Return _CompanyName
        End Get
    End Property

    Friend ReadOnly Property CompanyPhone()
        Get
            Return _CompanyPhone
        End Get
    End Property
    Friend ReadOnly Property GraceDaysAddon() As Integer
        Get
            Return _GraceDaysAddon
        End Get
    End Property
    ''' <summary>
    ''' Returns the grace end date decrypted from ProductCodeID in row 0, and creates the marker
    ''' file first if it is missing. Reading this property therefore has side effects on disk. If
    ''' today is day D and GraceDaysAddon is 30, tmp1 is the encrypted D+30. It is written to the
    ''' marker only when no marker exists, so an existing marker keeps its earlier date.
    ''' </summary>
    Friend ReadOnly Property GraceDateAddon() As DateTime
        Get
            ' Only the date part is kept, so the grace end falls on a whole day. A run at any time
            ' on day D gives D+30.
            Dim nowDate As DateTime = Now
            nowDate = nowDate.Date
            nowDate = nowDate.AddDays(GraceDaysAddon)
            ' Encrypted today-plus-grace is prepared up front so that both the normal path and the
            ' recovery path can write it.
            Dim tmp1 As String = (Security.Encrypt(nowDate.ToShortDateString, SaltValue))
            Try
                'Writes the string to a file.
                If Not File.Exists(RegTrialMarkerNameAndPath) Then
                    ' Outside the recovery path below, this is the only write to the marker, so
                    ' the marker date never moves forward here.
                    Dim sw As StreamWriter = New StreamWriter(RegTrialMarkerNameAndPath)
                    sw.Write(tmp1)
                    sw.Close()
                End If
                ' Any failure here lands in the Catch, which treats the record as unusable.
                ' Examples are no rows, a value that cannot be decrypted, or a date that cannot be
                ' parsed.
                Return (DateTime.Parse(Security.Decrypt(CType(RegTable.Rows(0).Item("ProductCodeID"), String), SaltValue)))
            Catch ex As System.Exception
                ' Recovery path: it reports the failure, rewrites the marker with a fresh D+grace
                ' date, stores the same value in ProductCodeID and saves the table. The trial
                ' therefore restarts from today.
                MessageBox.Show("StreamWriter failed. Please contact your system administrator.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
                eventLog.Write("StreamWriter failed in GraceDateAddon FAILED")
                Try
                    ' The old marker is deleted first so the StreamWriter creates a new file.
                    ' Errors here are only logged, and the table is still updated below.
                    If File.Exists(RegTrialMarkerNameAndPath) Then
                        File.Delete(RegTrialMarkerNameAndPath)
                    End If

                    Dim sw As StreamWriter = New StreamWriter(RegTrialMarkerNameAndPath)
                    sw.Write(tmp1)
                    sw.Close()
                Catch ex2 As System.Exception
                    eventLog.Write("StreamWriter failed in GraceDateAddon FAILED. Read/write privilages?")
                End Try
                ' This assignment needs row 0 to exist. If the table is empty, it throws out of
                ' the property to the caller.
                RegTable.Rows(0).Item("ProductCodeID") = tmp1 'reset to Now if file deleted
                ' The file is deleted before WriteXml, which is the same delete-then-write pattern
                ' used by every save in this class.
                If File.Exists(RegTableNameAndPath) Then
                    File.Delete(RegTableNameAndPath)
                End If
                RegTable.WriteXml(RegTableNameAndPath)
                ' Decrypts the value just written, so the result is today plus GraceDaysAddon
                ' without reading the table again.
                Return (CDate(Security.Decrypt(tmp1, SaltValue)))
            End Try
        End Get
    End Property

    Friend ReadOnly Property GraceDaysRemainingAddon() As Integer
        Get
            ' Days from today to the grace end date: 12 when the end date is 12 days ahead. A past
            ' end date gives a negative count, which is returned as 0, and an end date of today
            ' also gives 0.
            Dim RetVal As Integer = DateDiff(DateInterval.Day, Date.Today, Me.GraceDateAddon)
            Return IIf(RetVal < 1, 0, RetVal)

        End Get
    End Property


    ''' <summary>
    ''' Copies an older installation's registration file into the current data folder given by
    ''' GetRegistrationDataPath. The v9 copy runs only when the target is absent. The v8 and v7
    ''' copies are guarded on the v9 file being absent. File.Copy without overwrite throws when the
    ''' target already exists, and the empty Catch swallows that and ends the remaining copies.
    ''' </summary>
    Public Shared Function UpdateLicenseFile(ByVal AssemblyInfo_FileNamePlugin As String) As Boolean
        Try
            'Get the locations of previous versions of Impact
            Dim FileNameAndPathV7 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V7\Gallanex.UI.Impact.v7\" & "RegistrationDataHost.xml"
            Dim FileNameAndPathV8 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V8\Gallanex.UI.Impact.v8\" & "RegistrationDataHost.xml"
            Dim FileNameAndPathV9 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V9\Gallanex.UI.Impact.v9\" & "RegistrationDataHost.xml"
            'file to update
            Dim FileNameAndPath As String = Registration.GetRegistrationDataPath(AssemblyInfo_FileNamePlugin) & "RegistrationDataHost.xml"
            'Impact v9 exists but V10 does not exist then copy to V10 location
            If File.Exists(FileNameAndPathV9) And Not File.Exists(FileNameAndPath) Then
                ' Creates the Plugins data folder under the startup path before the copy.
                If Not Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then
                    Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                End If
                File.Copy(FileNameAndPathV9, FileNameAndPath)
            End If
            'Impact v8 exists but V9 does not exist then copy to V10 location
            If File.Exists(FileNameAndPathV8) And Not File.Exists(FileNameAndPathV9) Then
                If Not Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then
                    Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                End If
                File.Copy(FileNameAndPathV8, FileNameAndPath)
            End If
            'Impact v7 exists but V9 does not exist then copy to V10 location
            If File.Exists(FileNameAndPathV7) And Not File.Exists(FileNameAndPathV9) Then
                If Not Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then
                    Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                End If
                File.Copy(FileNameAndPathV7, FileNameAndPath)
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Returns the folder, with a trailing backslash, that holds the registration XML. Normally
    ''' this is the Plugins folder under the application startup path. Inside a terminal server
    ''' session it is a per-user folder under roaming AppData named after the plugin assembly file
    ''' name. Returns an empty string if anything throws.
    ''' </summary>
    Public Shared Function GetRegistrationDataPath(ByVal AssemblyInfo_FileNamePlugin As String) As String
        Try
            Dim RegistrationDataPath As String = String.Empty
            RegistrationDataPath = Application.StartupPath & "\Plugins\Gallanex Computing\"
            ' In a terminal server session, the roaming AppData folder keeps each remote user's
            ' record apart from the others.
            If SystemInformation.TerminalServerSession Then
                RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V10\\" & AssemblyInfo_FileNamePlugin & "\"
            End If
            Return RegistrationDataPath
        Catch ex As Exception
            ' Only logs the error; the final Return then gives an empty string, and a caller that
            ' appends a file name gets a bare name.
            LogError.Write(ex, "GetRegistrationDataPath")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Selects which subscription service call CheckIsValidSerialNumber makes and which file name
    ''' the constructor uses. Its name is also sent to the server on register and unregister.
    ''' </summary>
    Friend _PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.All
    Friend Property PluginMode() As GallanexEnumorators.PluginMode
        Get
            Return _PluginMode
        End Get
        Set(ByVal value As GallanexEnumorators.PluginMode)
            _PluginMode = value
        End Set
    End Property


    Friend _ProductSKUAddon As String = String.Empty
    Friend Property ProductSKUAddon() As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal value As String)
            _ProductSKUAddon = value
        End Set
    End Property

    Friend _ProductVersionAddon As String = String.Empty
    Friend Property ProductVersionAddon() As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal value As String)
            _ProductVersionAddon = value
        End Set
    End Property
    Friend _RegisterFileAddon As String = String.Empty
    ''' <summary>
    ''' File name of the trial marker. ExtendTrial and UnRegisterSerialNumber also use it to delete
    ''' a file of the same name in the Windows System folder.
    ''' </summary>
    Friend Property RegisterFileAddon() As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal value As String)
            _RegisterFileAddon = value
        End Set
    End Property
    Friend _ProductNameAddon As String = String.Empty
    Friend Property ProductNameAddon() As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property
    Friend _ProductTitleAddon As String = String.Empty
    Friend Property ProductTitleAddon() As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal value As String)
            _ProductTitleAddon = value
        End Set
    End Property
    Friend _ProductImageAddon As Bitmap
    Friend Property ProductImageAddon() As Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal value As Bitmap)
            _ProductImageAddon = value
        End Set
    End Property

    Friend _ProductDescriptionAddon As String = String.Empty
    Friend Property ProductDescriptionAddon() As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal value As String)
            _ProductDescriptionAddon = value
        End Set
    End Property

    Friend _AllowNoWebRegistrationAddon As Boolean = False
    ''' <summary>
    ''' When True, a WebException during trial registration or account calls gives success, or the
    ''' -1 unavailable code, instead of failure.
    ''' </summary>
    Friend Property AllowNoWebRegistrationAddon() As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal value As Boolean)
            _AllowNoWebRegistrationAddon = value
        End Set
    End Property
    Friend _URL As String = String.Empty
    ''' <summary>
    ''' Web service endpoint override. Empty means the proxy keeps its own endpoint. Account calls
    ''' assign it to the proxy only when it is set, and RegisterSerialNumber and
    ''' UnRegisterSerialNumber take different branches on it.
    ''' </summary>
    Friend Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Friend _WebHomePageAddon As String = String.Empty
    Friend Property WebHomePageAddon() As String
        Get
            Return _WebHomePageAddon
        End Get
        Set(ByVal value As String)
            _WebHomePageAddon = value
        End Set
    End Property

    Friend _BetaReleaseAddon As Boolean = False
    Friend Property BetaReleaseAddon() As Boolean
        Get
            Return _BetaReleaseAddon
        End Get
        Set(ByVal value As Boolean)
            _BetaReleaseAddon = value
        End Set
    End Property

    Friend _NetWorkVersionAddon As Boolean = False
    Friend Property NetWorkVersionAddon() As Boolean
        Get
            Return _NetWorkVersionAddon
        End Get
        Set(ByVal value As Boolean)
            _NetWorkVersionAddon = value
        End Set
    End Property


    ''' <summary>
    ''' Program uses for registration
    ''' </summary>
    ''' <param name="cContact"></param>
    ''' <param name="sImage"></param>
    ''' <param name="PluginMode"></param>
    ''' <param name="sProductSKU"></param>
    ''' <param name="sProductVersion"></param>
    ''' <param name="sProductName"></param>
    ''' <param name="sProductTitle"></param>
    ''' <param name="sRegFile"></param>
    ''' <param name="sDescription"></param>
    ''' <param name="sWebHomePage"></param>
    ''' <param name="lBetaRelease"></param>
    ''' <param name="lNetWorkVersion"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Bitmap, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal RegistrationDataPath As String, ByVal RegistrationMarkerDataPathPath As String)
        ' Product settings are stored first because the path and salt logic below read PluginMode
        ' and sRegFile.
        _cContact = cContact
        Me.ProductImageAddon = sImage
        Me.PluginMode = PluginMode
        Me.ProductSKUAddon = sProductSKU
        Me.ProductVersionAddon = sProductVersion
        Me.ProductNameAddon = sProductName
        Me.ProductTitleAddon = sProductTitle
        Me.RegisterFileAddon = sRegFile
        Me.ProductDescriptionAddon = sDescription
        Me.WebHomePageAddon = sWebHomePage
        Me.BetaReleaseAddon = lBetaRelease
        Me.NetWorkVersionAddon = lNetWorkVersion
        Try
            ' AI mode keeps its table in a separately named file; every other mode uses the
            ' standard data file name.
            Select Case Me.PluginMode
                Case GallanexEnumorators.PluginMode.AI : Me.RegTableNameAndPath = RegistrationDataPath & RegistrationAIHostXML
                Case Else : Me.RegTableNameAndPath = RegistrationDataPath & "RegistrationDataHost.xml"
            End Select
            Me.RegTrialMarkerNameAndPath = RegistrationMarkerDataPathPath & sRegFile
            ' Both folders are created up front so that later StreamWriter and WriteXml calls do
            ' not fail on a missing directory.
            If Not Directory.Exists(Computer.JustPath(RegistrationDataPath)) Then
                Directory.CreateDirectory(Computer.JustPath(RegistrationDataPath))
            End If
            If Not Directory.Exists(Computer.JustPath(RegTrialMarkerNameAndPath)) Then
                Directory.CreateDirectory(Computer.JustPath(RegTrialMarkerNameAndPath))
            End If


            'Create the SALT file
            'SALTVALUE is unique for each username and workstation- this prevents reassignment of RegistrationDataHost.xml from other users and worstations
            Try
                ' Once a salt file exists, it overrides all derivation, so every run that finds
                ' the file uses the same salt.
                Dim sSALTfile As String = Application.StartupPath & "\Plugins\Gallanex Computing\ServerSalt.txt"
                If File.Exists(sSALTfile) Then
                    SaltValue = Computer.GetTextFromFile(sSALTfile)
                Else
                    Try
                        ' With no salt file, the session type picks the source. ICA sessions, and
                        ' RDP sessions on a server OS, use the processor ID and save it to the
                        ' salt file. RDP on a client OS, console sessions, unrecognised prefixes
                        ' and a missing SessionName use the processor ID without saving it.
                        If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                            ' Only the first three characters are compared, so a value like
                            ' ICA-TCP#0 matches ICA. A value shorter than three characters makes
                            ' Substring throw, which goes to the Catch below.
                            Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                                Case "ICA" 'Citrix ICA sessions
                                    Try
                                        SaltValue = Computer.GetProcessorId()
                                    Catch ex As Exception
                                        ' Fallback constant used when the processor ID cannot be
                                        ' read. It is saved with the rest, so later runs read it
                                        ' from the salt file.
                                        SaltValue = "BFEBFBFF00000F47"
                                    End Try
                                    ' Saving makes the choice stick, so the salt-file branch above
                                    ' is taken on the next run.
                                    Computer.SaveTextToFile(SaltValue, sSALTfile)
                                    Exit Select
                                Case "RDP" 'special Windows Server RDP remote desktop session
                                    Try
                                        If OSInfo.GetIsOSServer Then
                                            Try
                                                SaltValue = Computer.GetProcessorId()
                                            Catch ex As Exception
                                                SaltValue = "BFEBFBFF00000F47"
                                            End Try
                                            Computer.SaveTextToFile(SaltValue, sSALTfile)
                                        Else
                                            ' On a client OS the RDP salt is not saved, so it is
                                            ' derived again on each run.
                                            SaltValue = Computer.GetProcessorId() 'client connect RDP is for workstations=Windows XP only
                                        End If
                                    Catch ex As Exception
                                        SaltValue = Computer.GetProcessorId() 'client connect RDP is for workstations=Windows XP only
                                    End Try
                                    Exit Select
                                Case "CON" 'console or workstation login session
                                    SaltValue = Computer.GetProcessorId()
                                    Exit Select
                                Case Else
                                    SaltValue = Computer.GetProcessorId()
                            End Select
                        Else 'For native workstations and also XP RDP clients
                            SaltValue = Computer.GetProcessorId()
                        End If
                    Catch ex As Exception
                        ' Used when reading SessionName fails. A server OS saves the salt as in
                        ' the ICA case; otherwise the processor ID is used directly. The error is
                        ' logged afterwards.
                        If OSInfo.GetIsOSServer Then
                            Try
                                SaltValue = Computer.GetProcessorId()
                            Catch ex2 As Exception
                                SaltValue = "BFEBFBFF00000F47"
                            End Try
                            Computer.SaveTextToFile(SaltValue, sSALTfile)
                        Else 'client connect RDP is for workstations=Windows XP only
                            SaltValue = Computer.GetProcessorId()
                        End If
                        LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                    End Try
                End If
            Catch ex As Exception
                ' Last resort when building the salt file path or reading the file itself fails.
                SaltValue = "BFEBFBFF00000F47"
            End Try

            ' An existing file is loaded as is. Otherwise a new row is built and saved, and every
            ' later Rows(0) access relies on that row.
            RegTable = New RegistrationDataTable
            If File.Exists(Me.RegTableNameAndPath) Then
                RegTable.ReadXml(Me.RegTableNameAndPath)
            Else
                Me.CreateRegTableNameandPath()
            End If
        Catch ex As Exception
            ' Failures are only logged, so the object can be returned with an unloaded or empty
            ' table. Later Rows(0) accesses then throw inside their callers.
            LogError.Write(ex, "Registration:New")
        End Try

    End Sub

    'If ServerSerivce can be contacted and customer is subscribed then True otherwise False
    Public Function IsSubscription() As Boolean
        ' Asks the service for the subscription status of the stored serial. An empty serial
        ' returns False without a call. Exactly one returned row with subscription 0 or 1 gives
        ' True; any other value or row count gives False. Network and other failures return True,
        ' so an unreachable server does not block the user.
        Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
        eventLog.Write("IsSubscription Before ")
        ' Row 0 is read outside the Try, so a missing row or a DBNull serial throws to the caller
        ' instead of being logged.
        Dim serialnumber As String = (RegTable.Rows(0).Item("SerialNumber"))
        If serialnumber = String.Empty Then
            eventLog.Write("IsSubscription Empty SerialNumber")
            Return False
        Else
            Try
                Dim svc As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                ' The generic status call is used whatever PluginMode is set.
                Dim dt As DataTable = svc.ImpactV8GetSubscriptionStatus(serialnumber)
                If (dt.Rows.Count = 1) Then
                    Dim drsub As DataRow = dt.Rows(0)
                    eventLog.Write("CheckSubscription type=ACT subscription=" & drsub.Item("subscription").ToString)
                    ' The row's type column is not examined here; only the subscription value
                    ' decides.
                    If (drsub.Item("subscription").ToString = "0" Or drsub.Item("subscription").ToString = "1") Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    eventLog.Write("IsSubscription dt.Rows.Count")
                    Return False

                End If
            Catch ex As System.Net.NetworkInformation.PingException
                If (Not (ex.InnerException Is Nothing)) Then
                    LogError.Write(ex, "IsSubscription:Error = " & ex.InnerException.ToString)
                Else
                    LogError.Write(ex, "IsSubscription:Error")
                End If
                Return True 'True if there is failure

            Catch ex As System.Net.WebException
                If (Not (ex.InnerException Is Nothing)) Then
                    LogError.Write(ex, "IsSubscription:Error = " & ex.InnerException.ToString)
                Else
                    LogError.Write(ex, "IsSubscription:Error")
                End If
                Return True 'True if there is failure
            Catch ex As Exception
                LogError.Write(ex, "IsSubscription:Error")
                Return True 'True if there is failure
            Finally
                eventLog.Write("CheckSubscription After ")
                eventLog.Close()
            End Try
        End If

    End Function


    'If ServerSerivce can be contacted and customer is subscribed then True otherwise False
    Friend Function CheckIsSubscription(ByVal serialnumber As String, ByVal lDisplayMessage As Boolean) As Boolean
        ' Checks a given serial rather than the stored one; CreateRegTableNameandPath uses it to
        ' vet older data. A single row of type ACT passes when subscription is 0 or 1. Other types
        ' show frmSubscriptionMessage when lDisplayMessage is True. For those, type DIS returns
        ' lDisplayMessage itself, and any other type returns False. Zero or several rows give
        ' False, while web and other exceptions give True.
        Dim eventLog As New LogFile(True, True, "Gallanex.UI.WebServices.v10")
        eventLog.Write("CheckSubscription serialnumber=" & serialnumber)
        Try
            eventLog.Write("CheckSubscription TRY")
            Dim svc As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            eventLog.Write("CheckSubscription serialnumber=" & serialnumber)
            Dim dt As DataTable = svc.ImpactV8GetSubscriptionStatus(serialnumber)
            eventLog.Write("CheckSubscription rowcount=" & dt.Rows.Count.ToString)

            If (dt.Rows.Count = 1) Then
                Dim drsub As DataRow = dt.Rows(0)
                ' Type is compared case-insensitively by upper-casing it first.
                If (drsub.Item("type").ToString.ToUpper = "ACT") Then
                    eventLog.Write("CheckSubscription type=ACT subscription=" & drsub.Item("subscription").ToString)
                    If (drsub.Item("subscription").ToString = "0" Or drsub.Item("subscription").ToString = "1") Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Try
                        eventLog.Write("CheckSubscription type=" & drsub.Item("type").ToString.ToUpper)
                        If lDisplayMessage = True Then
                            ' The form is shown only in interactive use. A failure to display it
                            ' is logged, and the decision below still proceeds.
                            Dim frm As New frmSubscriptionMessage(drsub)
                            frm.ShowDialog()
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "frmSubscriptionMessage:show")
                    End Try

                    If (drsub.Item("type").ToString.ToUpper = "DIS") Then 'Currently Nagware allowed if communtin with server could not work- no serial checl possible.
                        If lDisplayMessage = True Then
                            eventLog.Write("CheckSubscription type=DIS lDisplayMessage=FALSE")
                            Return True 'currently allow trial here
                        Else
                            eventLog.Write("CheckSubscription type=DIS lDisplayMessage=TRUE")
                            Return False
                        End If
                    Else ' We can add other possible subscription values later
                        eventLog.Write("CheckSubscription type=???")
                        Return False
                    End If
                End If

            Else
                eventLog.Write("CheckSubscription dt.Rows.Count")
                Return False

            End If
        Catch ex As System.Net.WebException
            eventLog.Write("CheckSubscription WebException")
            If (Not (ex.InnerException Is Nothing)) Then
                LogError.Write(ex, "CheckSubscription:Error = " & ex.InnerException.ToString)
            Else
                LogError.Write(ex, "CheckSubscription:Error")
            End If
            Return True 'True if there is failure
        Catch ex As Exception
            LogError.Write(ex, "CheckSubscription:Error")
            Return True 'True if there is failure
        Finally
            eventLog.Write("CheckSubscription After ")
            eventLog.Close()
        End Try


    End Function


    'If ServerSerivce can be contacted and customer is subscribed then True otherwise False
    '    subscription status returns 0 = INACTIVE, 1 = ACTIVE, -1 = DISABLED
    Friend Function CheckIsValidSerialNumber(ByVal serialnumber As String) As Boolean
        ' Works like CheckIsSubscription, but the service call depends on PluginMode. Tables and
        ' All have dedicated calls, and any other mode passes its name to the modules call. Type
        ' ACT returns True whatever the subscription value. Unexpected row counts give False, and
        ' exceptions give True.
        Dim eventLog As New LogFile(True, True, "Gallanex.UI.WebServices.v10")
        eventLog.Write("CheckSubscription serialnumber=" & serialnumber)
        Try
            eventLog.Write("CheckSubscription TRY")
            Dim svc As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            eventLog.Write("CheckSubscription serialnumber=" & serialnumber)
            eventLog.Write("CheckSubscription pluginmode=" & PluginMode.ToString)
            Dim dt As DataTable
            If PluginMode = GallanexEnumorators.PluginMode.Tables Then
                dt = svc.ImpactV8GetSubscriptionStatus_Tables(serialnumber)
            ElseIf PluginMode = GallanexEnumorators.PluginMode.All Then
                dt = svc.ImpactV8GetSubscriptionStatus(serialnumber)
            Else
                ' Any other mode is sent by its enum name, so PluginMode.AI is sent as AI.
                dt = svc.ImpactV8GetSubscriptionStatus_Modules(serialnumber, PluginMode.ToString)
            End If
            eventLog.Write("CheckSubscription rowcount=" & dt.Rows.Count.ToString)

            If (dt.Rows.Count = 1) Then
                Dim drsub As DataRow = dt.Rows(0)
                If (drsub.Item("type").ToString.ToUpper = "ACT") Then
                    eventLog.Write("CheckSubscription type=ACT subscription=" & drsub.Item("subscription").ToString)
                    Return True
                Else
                    Try
                        eventLog.Write("CheckSubscription type=" & drsub.Item("type").ToString.ToUpper)
                        ' Shown for every type other than ACT, so the user sees a dialog even when
                        ' DIS then returns True.
                        Dim frm As New frmSubscriptionMessage(drsub)
                        frm.ShowDialog()
                    Catch ex As Exception
                        LogError.Write(ex, "frmSubscriptionMessage:show")
                    End Try

                    If (drsub.Item("type").ToString.ToUpper = "DIS") Then 'Currently Nagware allowed if communtin with server could not work- no serial checl possible.
                        eventLog.Write("CheckSubscription type=DIS ")
                        Return True 'currently allow trial here
                    Else ' We can add other possible subscription values later
                        eventLog.Write("CheckSubscription type=???")
                        Return False
                    End If
                End If

            Else
                eventLog.Write("CheckSubscription dt.Rows.Count")
                Return False

            End If
        Catch ex As System.Net.WebException
            eventLog.Write("CheckSubscription WebException")
            If (Not (ex.InnerException Is Nothing)) Then
                LogError.Write(ex, "CheckSubscription:Error = " & ex.InnerException.ToString)
            Else
                LogError.Write(ex, "CheckSubscription:Error")
            End If
            Return True 'True if there is failure
        Catch ex As Exception
            LogError.Write(ex, "CheckSubscription:Error")
            Return True 'True if there is failure
        Finally
            eventLog.Write("CheckSubscription After ")
            eventLog.Close()
        End Try


    End Function

    ''Checks to see if PC fingerprint matches db fingerprint
    Private Function CheckFingerPrint(ByVal serialnumber As String) As Boolean
        ' Decides whether this machine matches the fingerprint the server holds for the serial.
        ' ICA and RDP sessions pass at once, as does a server OS when SessionName cannot be read.
        ' Otherwise the full fingerprint is compared first, then a per-adapter value built from
        ' each network interface's physical address. The first non-empty match passes. Any
        ' exception, including a WebException from the service, returns True.
        Dim eventLog As New LogFile(True, True, "Gallanex.UI.WebServices.v10")
        eventLog.Write("CheckFingerPrint Before ")
        Try
            'Work around for Citrix ICA client and server problem
            Try
                eventLog.Write("CheckFingerPrint Before SessionName")
                ' Same three-character SessionName prefix test as the constructor's salt logic.
                If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                    ' Only these two prefixes short-circuit; console and other sessions fall
                    ' through to the real comparison.
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA" 'workaround for Citrix User Profile Manager SessionName=ICA-TCP#0
                            eventLog.Write("CheckFingerPrint ICA = TRUE")
                            Return True
                        Case "RDP"
                            eventLog.Write("CheckFingerPrint RDP = TRUE")
                            Return True
                    End Select
                End If
                eventLog.Write("CheckFingerPrint After SessionName")
            Catch ex As Exception
                eventLog.Write("CheckFingerPrint Before SessionNameEx")
                If OSInfo.GetIsOSServer Then
                    Return True
                End If
                eventLog.Write("CheckFingerPrint After SessionNameEx")
                LogError.Write(ex, "CheckFingerPrint:GetEnvironmentVariable:SessionName")
            End Try
            'End of Fix for Citrix
            eventLog.Write("CheckFingerPrint Before GetFingerprint")
            ' FingerPrint.Value is given the serial. RegisterSerialNumber computes the
            ' HostFingerprint it sends to the server the same way, so both sides start from the
            ' same input.
            Dim fp As String = FingerPrintSecurity.FingerPrint.Value(serialnumber)
            eventLog.Write("CheckFingerPrint FingerPrint.Value = " & fp.ToString)
            Dim svc As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            Dim RegisteredFingerPrint As String = String.Empty
            RegisteredFingerPrint = svc.ImpactV8GetFingerPrint(serialnumber)
            ' A Nothing or empty reply becomes an empty string, so the Trim calls below cannot
            ' fail. An empty registered value can then match only the full fingerprint, because
            ' adapter matches need a non-empty fp.
            If RegisteredFingerPrint <> Nothing Then
                eventLog.Write("CheckFingerPrint Registered  = " & RegisteredFingerPrint.ToString.Trim)
                RegisteredFingerPrint = RegisteredFingerPrint.ToString.Trim
            Else
                eventLog.Write("CheckFingerPrint Registered = String.Empty")
                RegisteredFingerPrint = String.Empty
            End If

            eventLog.Write("CheckFingerPrint After ImpactGetFingerPrint")
            eventLog.Write("CheckFingerPrint Before CheckRegisteredFingerPrint")
            eventLog.Write("CheckFingerPrint Before RegisteredFingerPrint.Trim() " & RegisteredFingerPrint.Trim)
            eventLog.Write("CheckFingerPrint Before fp.Trim()" & fp.Trim)
            If RegisteredFingerPrint.Trim = fp.Trim Then
                eventLog.Write("CheckFingerPrint True CheckRegisteredFingerPrint")
                eventLog.Close()
                Return True
            Else
                'Test all adapters
                eventLog.Write("CheckFingerPrint False GetAllNetworkInterfaces")
                ' Every interface is tried in turn when the full fingerprint does not match.
                For Each NI As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    If Not NI.Description Is Nothing Then

                        eventLog.Write("CheckFingerPrint before " & NI.Description)
                    End If

                    ' Each adapter's physical address string is fed to ValueNICCard; an empty
                    ' result can never pass the test below.
                    fp = FingerPrintSecurity.FingerPrint.ValueNICCard(NI.GetPhysicalAddress.ToString)
                    If NI.Description Is Nothing Then
                        eventLog.Write("CheckFingerPrint FingerPrint.ValueNICCard  = " & fp.ToString.Trim)
                    Else
                        eventLog.Write("CheckFingerPrint FingerPrint.ValueNICCard  = " & fp.ToString.Trim & " Name =  " & NI.Description)
                    End If
                    eventLog.Write("CheckFingerPrint FingerPrint.ValueNICCard  = " & fp.ToString.Trim & " Name =  " & NI.Description)

                    If RegisteredFingerPrint.Trim = fp.Trim And Not (fp = String.Empty) Then
                        If Not NI.Description Is Nothing Then

                            eventLog.Write("CheckFingerPrint True " & NI.Description)
                        End If

                        eventLog.Write("CheckFingerPrint True CheckRegisteredFingerPrint")
                        eventLog.Close()
                        Return True 'Passed
                    Else
                        If Not NI.Description Is Nothing Then

                            eventLog.Write("CheckFingerPrint FALSE " & NI.Description)
                        End If
                        If fp = String.Empty Then
                            eventLog.Write("CheckFingerPrint REASON: fp = String.Empty")
                        Else
                            eventLog.Write("CheckFingerPrint REASON: <> " & RegisteredFingerPrint.Trim)
                            eventLog.Write("CheckFingerPrint REASON: <> " & fp.Trim)
                        End If

                    End If

                Next
                eventLog.Write("CheckFingerPrint False CheckRegisteredFingerPrint:Adapters")
                eventLog.Close()
                ' Reached when no adapter matches, including when there are no interfaces at all.
                Return False 'Change to true to allow for no network interfaces
            End If
        Catch ex As Net.WebException
            ' A service failure counts as a pass, as in the subscription checks.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CheckFingerPrint")
            Return True
        Finally
            eventLog.Write("CheckFingerPrint After ")
            eventLog.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds the single registration row from scratch and saves it. It creates a random host ID, a
    ''' fingerprint computed with an empty serial, the host name and first DNS address, an encrypted
    ''' install code and ProductID. The grace date is taken from the marker file or set to today
    ''' plus GraceDaysAddon. Contact fields come from the host contact. Older installations' files
    ''' may then overwrite these values when their serial still passes CheckIsSubscription. Any
    ''' failure is only logged.
    ''' </summary>
    Private Sub CreateRegTableNameandPath()
        Try
            Dim sGUID As String = String.Empty
            ' Hex of a negative Int32 hash always has eight digits: -1 gives FFFFFFFF. A small
            ' positive hash such as 0x1A2B3C gives only six digits. The loop rehashes the current
            ' timestamp string until it gets eight.
            While Not (sGUID.Length = 8)
                Dim dtGuid As DateTime = Date.Now
                sGUID = dtGuid.ToString.GetHashCode.ToString("x").ToUpper
            End While
            Dim SerialNumber As String = String.Empty
            Dim ProductSKU As String = Me.ProductSKUAddon 'Product SKU name
            ' ProductID starts as the encrypted SKU. RegisterSerialNumber later replaces it with
            ' the encrypted check string that the mode functions compare against.
            Dim ProductID As String = Security.Encrypt(Me.ProductSKUAddon, SaltValue)
            Dim HostID As String = Guid.NewGuid.ToString
            Dim HostFingerprint As String = FingerPrintSecurity.FingerPrint.Value("")
            Dim HostName As String = Net.Dns.GetHostName
            ' Takes the first address DNS returns for this host. An empty list throws and sends
            ' the whole method into the outer Catch.
            Dim HostEntry As String = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList(0).ToString
            Dim InstallID As String = Security.Encrypt(sGUID)
            Dim ProductCodeID As String = ""
            ' An existing marker keeps the original grace date when the table is recreated, so
            ' deleting only the XML does not restart the trial.
            If File.Exists(Me.RegTrialMarkerNameAndPath) Then
                ProductCodeID = Computer.GetTextFromFile(Me.RegTrialMarkerNameAndPath) 'get current date
            Else
                Dim nowDate As DateTime = Now
                nowDate = nowDate.Date
                nowDate = nowDate.AddDays(GraceDaysAddon)

                ProductCodeID = (Security.Encrypt(nowDate.ToShortDateString, SaltValue))
            End If
            Dim Contact As String = String.Empty
            Dim firstname As String = String.Empty
            Dim lastname As String = String.Empty
            Dim Address As String = String.Empty
            Dim City As String = String.Empty
            Dim Company As String = String.Empty
            Dim Country As String = String.Empty
            Dim Email As String = String.Empty
            Dim Phone As String = String.Empty
            Dim State As String = String.Empty
            Dim PostalCode As String = String.Empty
            ' These members are resolved at run time. A contact object lacking any of them throws,
            ' and record creation ends in the outer Catch.
            If _cContact IsNot Nothing Then
                Contact = _cContact.fullname
                firstname = _cContact.FirstName
                lastname = _cContact.lastname
                Address = _cContact.Fields("TBL_CONTACT.BUSINESS_LINE1", True)
                City = _cContact.Fields("TBL_CONTACT.BUSINESS_CITY", True)
                Company = _cContact.Fields("TBL_CONTACT.COMPANYNAME", True)
                Country = _cContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                Email = _cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                Phone = _cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True)
                PostalCode = _cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                State = _cContact.Fields("TBL_CONTACT.BUSINESS_STATE", True)
            End If

            ' In the constructor's call the file is known to be absent, so the older-installation
            ' lookup always runs there.
            If Not File.Exists(Me.RegTableNameAndPath) Then
                Dim RegTableNameAndPathImpactV9 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V8\Gallanex.UI.Impact.v9\" & RegistrationDataHostImpactXML
                'Get history from impact v9 if there
                If File.Exists(RegTableNameAndPathImpactV9) Then
                    Try
                        Dim RegTableImpactV9 As New RegistrationDataTable
                        RegTableImpactV9.ReadXml(RegTableNameAndPathImpactV9)
                        'Validate Impact Installation information before using "RegistrationDataHost.xml"
                        If CheckIsSubscription(CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String), False) Then
                            SerialNumber = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String)
                            InstallID = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.InstallIDColumn.ColumnName()), String)
                            ProductID = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.ProductIDColumn.ColumnName()), String)
                            ' Carrying ProductCodeID over keeps the older installation's grace end
                            ' date instead of a fresh one.
                            ProductCodeID = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.ProductCodeIDColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            firstname = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.firstnameColumn.ColumnName()), String)
                            lastname = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.lastnameColumn.ColumnName()), String)
                            Address = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.AddressColumn.ColumnName()), String)
                            City = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.CityColumn.ColumnName()), String)
                            Company = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.CompanyColumn.ColumnName()), String)
                            Country = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.CountryColumn.ColumnName()), String)
                            Email = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.EmailColumn.ColumnName()), String)
                            Phone = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.PhoneColumn.ColumnName()), String)
                            PostalCode = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.PostalCodeColumn.ColumnName()), String)
                            State = CType(RegTableImpactV9.Rows(0).Item(Me.RegTable.StateColumn.ColumnName()), String)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UpdateLicenseFile")
                        ' A corrupt or unreadable old file is reported to the user and skipped;
                        ' the locally built values remain.
                        MessageBox.Show(ex.Message, "Impact License", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End Try
                End If

                ' The lookups run in the order v9, v8, v7, and each accepted file overwrites the
                ' values taken before it. The oldest accepted installation therefore supplies the
                ' final values.
                Dim RegTableNameAndPathImpactV8 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V8\Gallanex.UI.Impact.v8\" & RegistrationDataHostImpactXML
                'Get history from impact v8 if there
                If File.Exists(RegTableNameAndPathImpactV8) Then
                    Try
                        Dim RegTableImpactV8 As New RegistrationDataTable
                        RegTableImpactV8.ReadXml(RegTableNameAndPathImpactV8)
                        'Validate Impact Installation information before using "RegistrationDataHost.xml"
                        If CheckIsSubscription(CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String), False) Then
                            SerialNumber = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String)
                            InstallID = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.InstallIDColumn.ColumnName()), String)
                            ProductID = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.ProductIDColumn.ColumnName()), String)
                            ProductCodeID = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.ProductCodeIDColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            firstname = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.firstnameColumn.ColumnName()), String)
                            lastname = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.lastnameColumn.ColumnName()), String)
                            Address = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.AddressColumn.ColumnName()), String)
                            City = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.CityColumn.ColumnName()), String)
                            Company = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.CompanyColumn.ColumnName()), String)
                            Country = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.CountryColumn.ColumnName()), String)
                            Email = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.EmailColumn.ColumnName()), String)
                            Phone = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.PhoneColumn.ColumnName()), String)
                            PostalCode = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.PostalCodeColumn.ColumnName()), String)
                            State = CType(RegTableImpactV8.Rows(0).Item(Me.RegTable.StateColumn.ColumnName()), String)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UpdateLicenseFile")
                        MessageBox.Show(ex.Message, "Impact License", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End Try
                End If

                Dim RegTableNameAndPathImpactV7 As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V7\Gallanex.UI.Impact.v7\" & RegistrationDataHostImpactXML
                'Get history from impact v7 if there
                If File.Exists(RegTableNameAndPathImpactV7) Then
                    Try
                        Dim RegTableImpactV7 As New RegistrationDataTable
                        RegTableImpactV7.ReadXml(RegTableNameAndPathImpactV7)
                        'Validate Impact Installation information before using "RegistrationDataHost.xml"
                        If CheckIsSubscription(CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String), False) Then
                            SerialNumber = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.SerialNumberColumn.ColumnName()), String)
                            InstallID = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.InstallIDColumn.ColumnName()), String)
                            ProductID = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.ProductIDColumn.ColumnName()), String)
                            ProductCodeID = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.ProductCodeIDColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            Contact = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.ContactColumn.ColumnName()), String)
                            firstname = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.firstnameColumn.ColumnName()), String)
                            lastname = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.lastnameColumn.ColumnName()), String)
                            Address = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.AddressColumn.ColumnName()), String)
                            City = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.CityColumn.ColumnName()), String)
                            Company = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.CompanyColumn.ColumnName()), String)
                            Country = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.CountryColumn.ColumnName()), String)
                            Email = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.EmailColumn.ColumnName()), String)
                            Phone = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.PhoneColumn.ColumnName()), String)
                            PostalCode = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.PostalCodeColumn.ColumnName()), String)
                            State = CType(RegTableImpactV7.Rows(0).Item(Me.RegTable.StateColumn.ColumnName()), String)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UpdateLicenseFile")
                        MessageBox.Show(ex.Message, "Impact License", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End Try
                End If

            End If
            ' Clears any existing rows so the table always holds exactly one.
            RegTable.Rows.Clear()
            Dim tmpRegistrationRow As DataRow = RegTable.NewRow
            tmpRegistrationRow.Item(RegTable.ProductSKUColumn.ColumnName()) = ProductSKU
            tmpRegistrationRow.Item(RegTable.ProductIDColumn.ColumnName()) = ProductID
            tmpRegistrationRow.Item(RegTable.HostIDColumn.ColumnName()) = HostID
            tmpRegistrationRow.Item(RegTable.HostFingerprintColumn.ColumnName()) = HostFingerprint
            tmpRegistrationRow.Item(RegTable.HostNameColumn.ColumnName()) = HostName
            tmpRegistrationRow.Item(RegTable.HostEntryColumn.ColumnName()) = HostEntry
            tmpRegistrationRow.Item(RegTable.SerialNumberColumn.ColumnName()) = SerialNumber
            tmpRegistrationRow.Item(RegTable.InstallIDColumn.ColumnName()) = InstallID
            tmpRegistrationRow.Item(RegTable.ProductIDColumn.ColumnName()) = ProductID
            tmpRegistrationRow.Item(RegTable.ProductCodeIDColumn.ColumnName()) = ProductCodeID

            tmpRegistrationRow.Item(RegTable.ContactColumn.ColumnName()) = Contact
            tmpRegistrationRow.Item(RegTable.firstnameColumn.ColumnName()) = firstname
            tmpRegistrationRow.Item(RegTable.lastnameColumn.ColumnName()) = lastname
            tmpRegistrationRow.Item(RegTable.AddressColumn.ColumnName()) = Address
            tmpRegistrationRow.Item(RegTable.CityColumn.ColumnName()) = City
            tmpRegistrationRow.Item(RegTable.CompanyColumn.ColumnName()) = Company
            tmpRegistrationRow.Item(RegTable.CountryColumn.ColumnName()) = Country
            tmpRegistrationRow.Item(RegTable.PhoneColumn.ColumnName()) = Phone
            tmpRegistrationRow.Item(RegTable.PostalCodeColumn.ColumnName()) = PostalCode
            tmpRegistrationRow.Item(RegTable.StateColumn.ColumnName()) = State

            ' The row is added before saving so the XML written below contains the new record.
            RegTable.Rows.Add(tmpRegistrationRow)
            Try
                ' Save uses the class's usual pattern: on failure it logs, deletes the file and
                ' writes again. A second failure falls to the outer Catch and is only logged.
                RegTable.WriteXml(Me.RegTableNameAndPath)
            Catch ex As Exception
                Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
                eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in CreateRegTableNameandPath. " & ex.Message)

                If File.Exists(Me.RegTableNameAndPath) Then
                    File.Delete(Me.RegTableNameAndPath)
                End If
                eventLog.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in CreateRegTableNameandPath. " & Me.RegTableNameAndPath)

                RegTable.WriteXml(Me.RegTableNameAndPath)
                eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in CreateRegTableNameandPath. " & Me.RegTableNameAndPath)
            End Try

        Catch ex As Exception
            LogError.Write(ex, "CreateRegTableNameandPath")
        End Try
    End Sub


    ''' <summary>
    ''' Thin pass-through to the web service; failures are rethrown to the caller.
    ''' </summary>
    Public Function getResellersTop(ByVal psw As String) As DataSet
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            Return SUPDF.getResellersTop(psw)
        Catch ex As Exception
            Throw ex
        End Try

    End Function





    ''' <summary>
    ''' Picks Trial or Nag purely from the grace date and always shows the nag form with the
    ''' activate panel enabled. If the stored end date lies more than GraceDaysAddon ahead,
    ''' ProductCodeID is reset to today. For example, 45 days ahead with a 30-day grace triggers the
    ''' reset. The next read then gives today, which is not earlier than today, so Trial is shown.
    ''' Errors return True.
    ''' </summary>
    Public Function OpenTrialModeNag(ByVal ACTAPP As Object) As Boolean
        Try

            If (Me.GraceDateAddon - Now.Date).Days > Me.GraceDaysAddon Then
                ' Only the in-memory row changes; nothing is saved here.
                Me.RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString, SaltValue) 'reset defaulted back to current date
            End If

            If Me.GraceDateAddon < Now.Date Then
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Nag, ACTAPP, True)
            Else
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Trial, ACTAPP, True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenTrialModeNag")
            Return True
        End Try
    End Function


    ''' <summary>
    ''' Returns Registered only if the stored serial passes CheckIsValidSerialNumber,
    ''' CheckFingerPrint and the check-string comparison against the decrypted ProductID. Any
    ''' exception during that check is ignored, and the grace logic then leads to the FREE nag form.
    ''' An outer failure returns Nag.
    ''' </summary>
    Public Function ShowSplashRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            Try
                Dim serialnumber As String = CType(RegTable.Rows(0).Item("SerialNumber"), String)
                If Not (serialnumber = String.Empty) Then
                    If CheckIsValidSerialNumber(serialnumber) = True Then
                        If CheckFingerPrint(serialnumber) = True Then
                            ' ProductID holds the encrypted check string written by
                            ' RegisterSerialNumber, which ties the stored serial to the code the
                            ' server or activation dialog confirmed. Serial ABCDEFGH must decrypt
                            ' to 6M09799A.
                            If (GetCheckString(serialnumber) = Security.Decrypt(CType(RegTable.Rows(0).Item("ProductID"), String), SaltValue)) Then
                                Return GallanexEnumorators.ProductMode.Registered
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Same grace sanity check as OpenTrialModeNag.
            If (Me.GraceDateAddon - Now.Date).Days > Me.GraceDaysAddon Then
                Me.RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString, SaltValue) 'reset defaulted back to current date
            End If
            If Me.GraceDateAddon < Now.Date Then
                Return DisplayFREENagScreen(GallanexEnumorators.ProductMode.Nag, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayFREENagScreen(GallanexEnumorators.ProductMode.Trial, ACTAPP, ShowActivatePanel)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return GallanexEnumorators.ProductMode.Nag
        End Try
    End Function

    ''' <summary>
    ''' Runs the same three checks as ShowSplashRegistrationMode but handles failures differently. A
    ''' serial the service rejects shows a message, then falls through to Trial or Nag. Any
    ''' exception while checking shows its message and returns Registered, so sites without internet
    ''' access keep working. An empty serial goes straight to the grace logic and the standard nag
    ''' form.
    ''' </summary>
    Public Function GetRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            Try
                Dim serialnumber As String = CType(RegTable.Rows(0).Item("SerialNumber"), String)
                If Not (serialnumber = String.Empty) Then 'Check for a SERIAL NUMBER first
                    Try
                        ' CheckIsValidSerialNumber itself returns True on network failures. The
                        ' message branch is therefore reached only when the server answers with a
                        ' rejecting result.
                        If CheckIsValidSerialNumber(serialnumber) = True Then
                            ' A fingerprint or check-string mismatch shows no message and falls
                            ' through to the grace logic.
                            If CheckFingerPrint(serialnumber) = True Then
                                If (GetCheckString(serialnumber) = Security.Decrypt(CType(RegTable.Rows(0).Item("ProductID"), String), SaltValue)) Then
                                    Return GallanexEnumorators.ProductMode.Registered
                                End If
                            End If
                        Else
                            MessageBox.Show("Unable to check Impact Suite subscription status at this time. Please connect to the internet. URL:www.product-registration.example", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    Catch ex As Exception 'let users have access if location has "communications to Internet" disabled
                        MessageBox.Show("Unable to check Impact Suite subscription status at this time. Reason: " & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return GallanexEnumorators.ProductMode.Registered
                    End Try
                Else
                End If
            Catch ex As Net.NetworkInformation.PingException 'let users have access if location has "communications to Internet" disabled
                MessageBox.Show("Unable to check Impact Suite subscription status at this time. Reason: " & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return GallanexEnumorators.ProductMode.Registered
            Catch ex As Exception ' nothing in registration file
                ' This also covers a missing row or a DBNull serial, which then returns Registered
                ' without reaching the grace logic.
                MessageBox.Show("Unable to check Impact Suite subscription status at this time. Reason: " & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return GallanexEnumorators.ProductMode.Registered
            End Try
            If (Me.GraceDateAddon - Now.Date).Days > Me.GraceDaysAddon Then
                Me.RegTable.Rows(0).Item("ProductCodeID") = Security.Encrypt(Now.Date.ToShortDateString, SaltValue) 'reset defaulted back to current date
            End If
            ' A grace end earlier than today means the trial has run out; an end date of today
            ' still counts as Trial.
            If Me.GraceDateAddon < Now.Date Then
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Nag, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayNagScreen(GallanexEnumorators.ProductMode.Trial, ACTAPP, ShowActivatePanel)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return GallanexEnumorators.ProductMode.Nag
        End Try
    End Function


    ''' <summary>
    ''' Variant without forms. It skips the service serial check and applies only CheckFingerPrint
    ''' and the check-string comparison. It then returns Trial or Nag from the grace date. An empty
    ''' serial makes GetCheckString return its failure literal instead of a code.
    ''' </summary>
    Public Function GetRegistrationModeNoSplashScreen(ByVal ACTAPP As Object) As GallanexEnumorators.ProductMode
        Try

            Dim sRegistrationString As String
            ' A DBNull serial throws here, before the inner Try, and the outer Catch returns Nag.
            sRegistrationString = RegTable.Rows(0).Item("SerialNumber")
            Try
                If CheckFingerPrint(sRegistrationString) = True Then
                    If GetCheckString(RegTable.Rows(0).Item("SerialNumber")) = Security.Decrypt(CType(RegTable.Rows(0).Item("ProductID"), String), SaltValue) Then
                        Return GallanexEnumorators.ProductMode.Registered
                    End If
                End If
            Catch ex As Exception
            End Try

            If (Me.GraceDateAddon - Now.Date).Days > Me.GraceDaysAddon Then
                Me.RegTable.Rows(0).Item("ProductCodeID") = (Security.Encrypt(Now.Date.ToShortDateString, SaltValue)) 'reset defaulted back to current date
            End If

            If Me.GraceDateAddon < Now.Date Then
                Return GallanexEnumorators.ProductMode.Nag
            Else
                Return GallanexEnumorators.ProductMode.Trial
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationModeNoSplashScreen")
            Return GallanexEnumorators.ProductMode.Nag
        End Try
    End Function


    ''' <summary>
    ''' Checks to see if trial has been registered with values entered
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' Return True = trial has been registered, False = Not registered and everthing is blank
    ''' </remarks>
    Public Function isTrialRegistered() As Boolean
        ' Only Email is tested: both DBNull and an empty string mean no trial registration. The
        ' DBNull test comes first because comparing DBNull with a string throws.
        If RegTable.Rows(0).Item("Email") Is DBNull.Value Then
            Return False
        End If
        If RegTable.Rows(0).Item("Email") = String.Empty Then
            Return False
        End If
        'have an email for trial than it has to be registered
        Return True
    End Function

#Region "Registration Forms"
    ''' <summary>
    ''' Shows the free nag form modally over the host window. It returns the ProductMode the form
    ''' leaves in its shared property. The requested mode is written there first, so the form starts
    ''' from it. If the form fails, a message shows the remaining days clamped to 0..GraceDaysAddon,
    ''' and the requested mode is returned unchanged.
    ''' </summary>
    Friend Function DisplayFREENagScreen(ByVal eProductMode As GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            ' The form receives this instance, so it can call back into the registration members.
            Dim regfrm As New frmFREENagRegistration(ACTAPP, ShowActivatePanel, Me)
            frmFREENagRegistration.ProductMode = eProductMode

            ' ACTAPP must be castable to Form; anything else throws and takes the fallback path.
            regfrm.ShowDialog(CType(ACTAPP, Form))
            Return frmFREENagRegistration.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            ' An end date 40 days ahead with a 30-day grace shows 30, and one 3 days past shows 0.
            Dim RegistrationDate As Integer = (DateDiff(DateInterval.Day, Now.Date, Me.GraceDateAddon))
            If RegistrationDate > GraceDaysAddon Then
                RegistrationDate = GraceDaysAddon
            ElseIf RegistrationDate < 0 Then
                RegistrationDate = 0
            End If
            MessageBox.Show(RegistrationDate.ToString & " day(s) remaining to register " & Me.ProductNameAddon, Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
        Return eProductMode
    End Function

    ''' <summary>
    ''' Same as DisplayFREENagScreen but uses the standard nag form and that form's own shared
    ''' ProductMode.
    ''' </summary>
    Friend Function DisplayNagScreen(ByVal eProductMode As GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As GallanexEnumorators.ProductMode
        Try
            Dim regfrm As New frmNagRegistration(ACTAPP, ShowActivatePanel, Me)
            frmNagRegistration.ProductMode = eProductMode

            regfrm.ShowDialog(CType(ACTAPP, Form))
            Return frmNagRegistration.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            Dim RegistrationDate As Integer = (DateDiff(DateInterval.Day, Now.Date, Me.GraceDateAddon))
            If RegistrationDate > GraceDaysAddon Then
                RegistrationDate = GraceDaysAddon
            ElseIf RegistrationDate < 0 Then
                RegistrationDate = 0
            End If
            MessageBox.Show(RegistrationDate.ToString & " day(s) remaining to register " & Me.ProductNameAddon, Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
        Return eProductMode
    End Function

#End Region

#Region "Register Software"
    ''' <summary>
    ''' Registers the trial with the registration server
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function RegisterTrial(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String) As Boolean
        ' Sends the trial details to the service, through the URL override when one is set. It
        ' then copies the contact fields into row 0 and saves the table; the stored Email is what
        ' isTrialRegistered tests. The two branches differ only in the endpoint. Any non-web
        ' failure is reported as a folder access problem and returns False.
        Try

            If URL = String.Empty Then
                Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                ' The service reply is not inspected; reaching the next line counts as success.
                Dim response As String = SUPDF.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, "")
                RegTable.Rows(0).Item("Contact") = Contact
                RegTable.Rows(0).Item("Email") = Email
                RegTable.Rows(0).Item("Company") = Company
                RegTable.Rows(0).Item("Phone") = Phone
                RegTable.Rows(0).Item("Address") = Address
                RegTable.Rows(0).Item("City") = City
                RegTable.Rows(0).Item("State") = State
                RegTable.Rows(0).Item("PostalCode") = PostalCode
                RegTable.Rows(0).Item("Country") = Country

                ' Delete-then-rewrite retry. A second failure escapes to the generic Catch below,
                ' which reports it as access denied.
                Try
                    RegTable.WriteXml(Me.RegTableNameAndPath)
                Catch ex As Exception
                    Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
                    eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterTrial. " & ex.Message)

                    If File.Exists(Me.RegTableNameAndPath) Then
                        File.Delete(Me.RegTableNameAndPath)
                    End If
                    eventLog.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterTrial. " & Me.RegTableNameAndPath)

                    RegTable.WriteXml(Me.RegTableNameAndPath)
                    eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterTrial. " & Me.RegTableNameAndPath)
                End Try

            Else
                Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                SUPDF.Url = Me.URL
                Dim response As String = SUPDF.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, "")
                RegTable.Rows(0).Item("Contact") = Contact
                RegTable.Rows(0).Item("Email") = Email
                RegTable.Rows(0).Item("Company") = Company
                RegTable.Rows(0).Item("Phone") = Phone
                RegTable.Rows(0).Item("Address") = Address
                RegTable.Rows(0).Item("City") = City
                RegTable.Rows(0).Item("State") = State
                RegTable.Rows(0).Item("PostalCode") = PostalCode
                RegTable.Rows(0).Item("Country") = Country

                Try
                    RegTable.WriteXml(Me.RegTableNameAndPath)
                Catch ex As Exception
                    Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
                    eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterTrial. " & ex.Message)

                    If File.Exists(Me.RegTableNameAndPath) Then
                        File.Delete(Me.RegTableNameAndPath)
                    End If
                    eventLog.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterTrial. " & Me.RegTableNameAndPath)

                    RegTable.WriteXml(Me.RegTableNameAndPath)
                    eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterTrial. " & Me.RegTableNameAndPath)
                End Try

            End If
            Return True
        Catch ex As Net.WebException  'let pass if internet service not available
            ' When offline registration is allowed this returns True, even though the WebException
            ' came before any local data was stored.
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(Me.ProductNameAddon & " error: Drive or directory access denied." & vbCr & "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & "Roaming Profile path= " & Me.RegTableNameAndPath, Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            LogError.Write(ex, "isTrialRegistered ")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gets the account type of an email
    ''' </summary>
    ''' <returns>-1=web service not available, 0=Not Partner, 1= Product is ACt TASKS is PP,2= Product is ACT PRO. is PP,3=BOTH</returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function AccountType(ByVal email As String, ByVal password As String) As Integer
        ' Returns the service's account type for the credentials. A blank email returns 0 without
        ' a call. A WebException returns -1 when offline registration is allowed and 0 otherwise.
        ' Other failures show the error and return 0.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If email.Trim = String.Empty Then
                Return 0
            Else

                ' The override is applied only when set; otherwise the proxy keeps its built-in
                ' endpoint.
                If URL <> String.Empty Then
                    SUPDF.Url = Me.URL
                End If

                Return SUPDF.AccountType(email, password)
            End If

        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return -1 'can register as well
            Else
                Return 0
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountType")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Gets whether an account exists for the email
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function AccountExists(ByVal email As String) As Boolean
        ' A blank email gives False without a call. When the service is unreachable and offline
        ' registration is allowed, the account is assumed to exist so login can proceed.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If email.Trim = String.Empty Then
                Return False
            Else
                If URL <> String.Empty Then
                    SUPDF.Url = Me.URL
                End If
                Return SUPDF.AccountExists(email)
            End If

        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return True 'can log in as well
            Else
                Return False
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountExists")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gets the account products that are not for resale
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function AccountNotForResellsv8(ByVal email As String, ByVal password As String) As DataSet 'With Array of ProductIDs, LicenseTypes and Subsriptions
        ' Unlike the other account calls, this one has no blank-email shortcut. Every failure
        ' gives an empty DataSet, so callers should read an empty DataSet as no data rather than
        ' expect Nothing.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If URL <> String.Empty Then
                SUPDF.Url = Me.URL
            End If
            Return SUPDF.AccountNotForResellsV8(email, password)
        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return New DataSet 'can log in as well
            Else
                Return New DataSet
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountInfo")
            Return New DataSet
        End Try
    End Function

    ''' <summary>
    ''' Gets the account subscriptions
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function AccountSubscriptionsv8(ByVal email As String, ByVal password As String) As DataSet 'With Array of ProductIDs, LicenseTypes and Subsriptions
        ' A blank email and every failure give an empty DataSet; AllowNoWebRegistrationAddon does
        ' not change the result here.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If email.Trim = String.Empty Then
                Return New DataSet
            Else
                If URL <> String.Empty Then
                    SUPDF.Url = Me.URL
                End If
                Return SUPDF.AccountSubscriptionsV8(email, password)
            End If
        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return New DataSet 'can log in as well
            Else
                Return New DataSet
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountInfo")
            Return New DataSet
        End Try
    End Function

    ''' <summary>
    ''' Emails password to email
    ''' </summary>
    ''' <param name="email"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AccountSendForgottonPassword(ByVal email As String) As Boolean
        ' Asks the service to mail the password and returns its answer. A blank email gives False.
        ' When the service is unreachable, the result is the AllowNoWebRegistrationAddon setting.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If email.Trim = String.Empty Then
                Return False
            Else
                If URL <> String.Empty Then
                    SUPDF.Url = Me.URL
                End If
                Return SUPDF.AccountSendForgottonPassword(email)
            End If
        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return True 'can log in as well
            Else
                Return False
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountSendForgottonPassword")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds a Account to server db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function AccountCreate(ByVal email As String, ByVal firstname As String, ByVal lastname As String, ByVal company As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal country As String, ByVal phone As String, ByVal password As String) As Integer
        ' Passes the service's integer result through. A WebException maps to -1 when offline
        ' registration is allowed and to 0 otherwise. Any other failure maps to 0.
        Try
            Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
            If URL <> String.Empty Then
                SUPDF.Url = Me.URL
            End If
            Return SUPDF.AccountCreate(email, firstname, lastname, company, address, city, state, zip, country, phone, password)
        Catch ex As Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return -1 'can log in as well
            Else
                Return 0
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountCreate ")
            Return 0 'canNOT log
        End Try
    End Function

    ''' <summary>
    ''' Extends the trial period with registartion number
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function ExtendTrial(ByVal CurrentInstallCodeString As String) As Integer
        ' Shows frmExtend with the decrypted install code. When OK is pressed and GetCheckString
        ' of the activation code equals the upper-cased extension code, the trial files are
        ' deleted and the process ends. The files are the System-folder file, the marker and the
        ' registration XML. The next start then rebuilds the record with a fresh grace date unless
        ' older installation data supplies one. A wrong code returns -1; a cancelled dialog or an
        ' error ends with 0.
        Try
            Dim regfrm As New frmExtend(Me, Security.Decrypt(CurrentInstallCodeString))
            ' Cancel returns 0 and leaves every file untouched.
            If regfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' An activation code of ABCDEFGH needs the extension code 6M09799A. The extension
                ' input is trimmed and upper-cased, so its case does not matter.
                If GetCheckString(regfrm.txtActivationCode.Text) = regfrm.txtExtendsionCode.Text.Trim.ToUpper Then
                    Try
                        ' Each delete has its own Try, so one locked file does not stop the
                        ' others. Failures ask the user to run with administrator rights.
                        File.Delete((Environment.GetFolderPath(Environment.SpecialFolder.System) & "\" & Me.RegisterFileAddon))
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try
                    Try
                        File.Delete(RegTrialMarkerNameAndPath)
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try
                    Try
                        File.Delete(RegTableNameAndPath)
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try
                    MessageBox.Show("The trial has been exended." & vbCr & vbCr & "Click OK and restart Act!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Kill ends the process at once, so the in-memory table is never written back
                    ' on this path.
                    Process.GetCurrentProcess.Kill()
                    Return 1
                Else
                    Return -1
                End If
            Else
                Return 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "ExtendTrial")

        End Try

    End Function
    ''' <summary>
    ''' Saves the trial record to file
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function SaveTrialRecord() As Boolean
        ' Persists the current row 0 with the delete-and-retry pattern. Returns True on success.
        ' If the retry also fails, the error is shown and the function ends without a Return,
        ' which gives False.
        Try
            Try
                RegTable.WriteXml(Me.RegTableNameAndPath)
            Catch ex As Exception
                Dim eventLog As New LogFile(True, False, "Gallanex.UI.WebServices.v10")
                eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in SaveTrialRecord. " & ex.Message)

                If File.Exists(Me.RegTableNameAndPath) Then
                    File.Delete(Me.RegTableNameAndPath)
                End If
                eventLog.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in SaveTrialRecord. " & Me.RegTableNameAndPath)

                RegTable.WriteXml(Me.RegTableNameAndPath)
                eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in SaveTrialRecord. " & Me.RegTableNameAndPath)
            End Try

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "SaveTrialRecord")

        End Try
    End Function

    ''' <summary>
    ''' Registers serial number with registartion server
    ''' </summary>
    ''' <param name="Contact"></param>
    ''' <param name="email"></param>
    ''' <param name="serialnumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean
        ' Registers a serial with the server and stores the result. With no URL override, the
        ' table is written first to prove the folder is writable, then the host details are sent.
        ' The reply must equal GetCheckString of the serial; a reply that is not eight characters
        ' leads to manual activation through frmRegisterError. With a URL override the server is
        ' not called, and manual activation is always required.
        Try
            ' Logs under a separate registration log name, including the contact, email and serial
            ' values passed in.
            Dim eventLog As New LogFile(True, True, "Gallanex.UI.Registration.v10")
            If URL = String.Empty Then
                eventLog.Write("RegisterSerialNumber = .URL = Empty")
                Dim Response As String = String.Empty
                Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration

                Dim bWasErrorDeletingoldFileTemplates As Boolean = False
                ' Trial write: if WriteXml fails, the file is deleted. Only a failed delete blocks
                ' registration with the access-denied message.
                Try
                    RegTable.WriteXml(Me.RegTableNameAndPath)
                Catch ex As Exception
                    eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterSerialNumber. " & ex.Message)
                    Try
                        File.Delete(Me.RegTableNameAndPath)
                        bWasErrorDeletingoldFileTemplates = False
                    Catch ex2 As Exception
                        bWasErrorDeletingoldFileTemplates = True
                    End Try
                End Try


                ' Fingerprint computed from the serial, matching the first comparison value in
                ' CheckFingerPrint.
                Dim HostFingerprint As String = FingerPrintSecurity.FingerPrint.Value(SerialNumber)
                Dim HostName As String = Net.Dns.GetHostName
                ' Same first-DNS-address choice as CreateRegTableNameandPath. If there is no
                ' address, the error goes to the outer Catch and the function returns False.
                Dim HostEntry As String = Net.Dns.GetHostEntry(HostName).AddressList(0).ToString
                eventLog.Write("Register Contact = " & Contact)
                eventLog.Write("Register email = " & email)
                eventLog.Write("Register SerialNumber = " & SerialNumber)
                eventLog.Write("Register PluginMode = " & PluginMode.ToString())
                eventLog.Write("Register HostFingerprint = " & HostFingerprint)
                eventLog.Write("Register HostName = " & HostName)
                eventLog.Write("Register HostEntry = " & HostEntry)
                eventLog.Write("Register HostGUID = " & RegTable.Rows(0).Item("HostID").ToString())
                eventLog.Write("Register Move = FALSE")
                If bWasErrorDeletingoldFileTemplates = False Then
                    ' HostID is the GUID created with the row. It is sent with a move flag of
                    ' FALSE.
                    Response = SUPDF.ImpactV8RegisterProduct(Contact, email, SerialNumber, PluginMode.ToString(), HostFingerprint, HostName, HostEntry, RegTable.Rows(0).Item("HostID").ToString(), "FALSE")
                Else
                    MessageBox.Show(Me.ProductNameAddon & " error: Drive or directory access denied." & vbCr & "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & "Roaming Profile path= " & Me.RegTableNameAndPath, Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                End If
                ' This reply is reported to the user as the serial being in use. Answering Yes
                ' opens the reissue page in the browser and then continues. The reply is not eight
                ' characters, so manual activation follows below.
                If Response = "ERROR: 8-110" Then
                    If MessageBox.Show(SerialNumber & " is in use." & Chr(13) & Chr(13) & "Reissue your serial number by email?", "impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Process.Start("http://product-registration.example/ReissueSerailNumber.aspx?e=" & email & "&s=" & SerialNumber)
                    Else
                        Return False 'done
                    End If
                End If
                ' Any reply that is not exactly eight characters, such as an error text, switches
                ' to manual activation. The reply text is shown to the user as the reason.
                If (Not (Len(Response) = 8)) Then 'new install code all 8 alphanumeric numbers
                    Dim regfrm As New frmRegisterError(Me.ProductNameAddon & " " & Me.ProductVersionAddon)
                    Dim sGUIDInstall As String = String.Empty
                    Try
                        regfrm.Label1.Text = Response
                        ' Same eight-hex-digit timestamp loop as CreateRegTableNameandPath; the
                        ' result is the installation code shown to the user.
                        While Not (sGUIDInstall.Length = 8)
                            Dim dtGuid As DateTime = Date.Now
                            sGUIDInstall = dtGuid.ToString.GetHashCode.ToString("x").ToUpper
                        End While
                        regfrm.lblInstallCode.Text = "Installation Code = " & sGUIDInstall
                    Catch ex As Exception

                    End Try

                    ' Cancel ends registration with False.
                    If regfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then ' OK user sent activation code
                        Response = regfrm.txtActivationCode.Text.Trim
                        Dim sUserInstallCode As String = regfrm.txtInstallCode.Text.Trim
                        ' The user must enter GetCheckString of the displayed installation code
                        ' exactly; for ABCDEFGH that is 6M09799A. The activation code must then be
                        ' eight characters, and it replaces the server reply.
                        If Not (GetCheckString(sGUIDInstall) = sUserInstallCode) Then 'Install code always uppercase
                            MessageBox.Show("Install code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sUserInstallCode, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False 'INSTALL code is wrong
                        ElseIf Not (Len(Response) = 8) Then 'activation code is 8 characters
                            MessageBox.Show("Product code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Response, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False 'Activation code is wrong
                        End If
                    Else
                        Return False 'done
                    End If
                End If

                ' Both a server reply and a manually entered activation code must equal
                ' GetCheckString of the serial. An eight-character server reply that differs also
                ' fails here.
                If Response = GetCheckString(SerialNumber) Then
                    RegTable.Rows(0).Item("Contact") = Contact
                    RegTable.Rows(0).Item("Email") = email
                    RegTable.Rows(0).Item("SerialNumber") = SerialNumber
                    ' The check string is stored encrypted with the current salt. The mode
                    ' functions decrypt it with whatever salt is current when they run.
                    RegTable.Rows(0).Item("ProductID") = Security.Encrypt(Response, SaltValue)
                    RegTable.Rows(0).Item("HostFingerprint") = HostFingerprint
                    RegTable.Rows(0).Item("HostName") = HostName
                    RegTable.Rows(0).Item("HostEntry") = HostEntry
                    Try
                        ' Saved with the usual delete-and-retry. A second failure reaches the
                        ' outer Catch and returns False even though the row was updated in memory.
                        RegTable.WriteXml(Me.RegTableNameAndPath)
                    Catch ex As Exception
                        eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterSerialNumber. " & ex.Message)
                        If File.Exists(Me.RegTableNameAndPath) Then
                            File.Delete(Me.RegTableNameAndPath)
                        End If
                        eventLog.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterSerialNumber. " & Me.RegTableNameAndPath)

                        RegTable.WriteXml(Me.RegTableNameAndPath)
                        eventLog.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterSerialNumber. " & Me.RegTableNameAndPath)
                    End Try

                    MessageBox.Show("Congratulations! Your software is now registered.", Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True 'registered OK
                Else
                    MessageBox.Show("Product code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Response, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If

            Else
                ' URL-override path: Response starts empty, so the manual activation dialog is
                ' always shown and no server call is made.
                Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                SUPDF.Url = Me.URL
                Dim Response As String = String.Empty

                If (Not (Len(Response) = 8)) Then 'is not even the activation code
                    Dim regfrm As New frmRegisterError(Me.ProductNameAddon)
                    Dim GUID As String = String.Empty
                    Dim sGUIDInstall As String
                    Try
                        regfrm.Label1.Text = Response
                        While Not (GUID.Length = 8)
                            Dim dtGuid As DateTime = Date.Now
                            GUID = dtGuid.ToString.GetHashCode.ToString("x").ToUpper
                        End While
                        regfrm.lblInstallCode.Text = "Installation Code = " & GUID
                    Catch ex As Exception

                    End Try
                    ' The text boxes are read whatever button closes the dialog.
                    regfrm.ShowDialog()
                    Response = regfrm.txtActivationCode.Text.Trim
                    sGUIDInstall = regfrm.txtInstallCode.Text.Trim
                    If GetCheckString(GUID) <> sGUIDInstall Then 'Install code always uppercase
                        MessageBox.Show("Install code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sGUIDInstall, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False 'INSTALL code is wrong
                    ElseIf (Len(Response) <> 8) Then 'activation code is 8 characters
                        MessageBox.Show("Product code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Response, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False 'Activation code is wrong
                    End If
                End If

                If Response = GetCheckString(SerialNumber) Then
                    RegTable.Rows(0).Item("Contact") = Contact
                    RegTable.Rows(0).Item("Email") = email
                    ' This branch writes ProductCode, ActivationCode, DateLastUsed and
                    ' DateFirstUsed and does not call WriteXml. The change stays in memory until
                    ' SaveTrialRecord or another save runs.
                    RegTable.Rows(0).Item("ProductCode") = Security.Encrypt(SerialNumber & Response, SaltValue)
                    RegTable.Rows(0).Item("ActivationCode") = Security.Encrypt(Response & SerialNumber, SaltValue)
                    RegTable.Rows(0).Item("DateLastUsed") = Security.Encrypt(SerialNumber, SaltValue)
                    RegTable.Rows(0).Item("DateFirstUsed") = Security.Encrypt(Response, SaltValue)

                    MessageBox.Show("Congratulations! Your software is now registered.", Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Response, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If ' end url header check
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "Register Contact=" & Contact & Chr(13) & Chr(10) & "email=" & email & Chr(13) & Chr(10) & "SerialNumber=" & SerialNumber)
            Return False
        End Try

    End Function
#End Region

#Region "Remove Software"
    ''' <summary>
    ''' Releases the serial on the server and, on success, deletes the local files so the next start
    ''' creates a fresh record. The server confirms by echoing the serial. A reply of Error-1107X:
    ''' plus the serial means too many re-registrations, and answering Yes treats it as confirmed.
    ''' Any other reply is shown as an error. With a URL override it only reports the URL and
    ''' returns False.
    ''' </summary>
    Public Function UnRegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean
        Try
            If URL = String.Empty Then 'no URL so use web service
                Dim Response As String = String.Empty
                Dim SUPDF As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                Response = SUPDF.UnRegisterProductv8(Contact, email, SerialNumber, PluginMode.ToString())
                If Response = "Error-1107X: " & SerialNumber Then
                    If MessageBox.Show("This serial number has exceeded the amount of times it can be re-registered. Please contact support@product-registration.example" & vbCr & vbCr & "Do you want to remove it anyway?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Response = SerialNumber
                    Else
                        Return False
                    End If
                End If


                ' Each file delete is attempted twice, in separate Try blocks, and all errors are
                ' ignored. The result is True even if some files remain.
                If Response = SerialNumber Then
                    Try
                        File.Delete((Environment.GetFolderPath(Environment.SpecialFolder.System) & "\" & Me.RegisterFileAddon))
                    Catch ex As Exception

                    End Try
                    Try
                        File.Delete(RegTrialMarkerNameAndPath)
                    Catch ex As Exception

                    End Try
                    Try
                        File.Delete(RegTableNameAndPath)
                    Catch ex As Exception

                    End Try
                    Try
                        File.Delete((Environment.GetFolderPath(Environment.SpecialFolder.System) & "\" & Me.RegisterFileAddon))
                    Catch ex As Exception

                    End Try
                    Try
                        File.Delete(RegTrialMarkerNameAndPath)
                    Catch ex As Exception

                    End Try
                    Try

                        File.Delete(RegTableNameAndPath)
                    Catch ex As Exception

                    End Try
                    Return True 'done
                Else
                    MessageBox.Show(Response, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Else
                MessageBox.Show("No URL: URL=" & URL, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "Unregister Contact=" & Contact & Chr(13) & Chr(10) & "email=" & email & Chr(13) & Chr(10) & "SerialNumber=" & SerialNumber)
            Return False
        End Try
    End Function
#End Region

#Region " GetCheckString"
    ''' <summary>
    ''' Derives an eight-character check string from the first eight characters of a code. The ASCII
    ''' codes of characters 2,5,3,6,4,0,7,1 are joined into a digit string. Chosen single digits and
    ''' two-digit slices then form the result; a slice becomes a letter when it falls in 65..90 and
    ''' 9 otherwise. Inputs shorter than eight characters make Substring throw, and the literal
    ''' GetCheckString is returned.
    ''' </summary>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String
        Try

            Dim Num2 As String = (Asc(ProductCode.Substring(2, 1))).ToString
            Dim Num5 As String = (Asc(ProductCode.Substring(5, 1))).ToString
            Dim Num3 As String = (Asc(ProductCode.Substring(3, 1))).ToString
            Dim Num6 As String = (Asc(ProductCode.Substring(6, 1))).ToString
            Dim Num4 As String = (Asc(ProductCode.Substring(4, 1))).ToString
            Dim Num0 As String = (Asc(ProductCode.Substring(0, 1))).ToString
            Dim Num7 As String = (Asc(ProductCode.Substring(7, 1))).ToString
            Dim Num1 As String = (Asc(ProductCode.Substring(1, 1))).ToString

            ' ABCDEFGH gives codes 67,70,68,71,69,65,72,66 and the string 6770687169657266.
            ' Uppercase letters and digits all have two-digit codes, so the string is 16 digits
            ' long. Lowercase letters from d onward have three-digit codes, which shift the later
            ' slices.
            Dim ProductCodeStep1 As String = Num2 & Num5 & Num3 & Num6 & Num4 & Num0 & Num7 & Num1


            Dim ProductCodeStep2 As String = ProductCodeStep1.Substring(0, 1) 'First number
            Dim Product1 As String
            Dim Product2 As String
            Dim Product3 As String
            Dim Product4 As String
            Dim Product5 As String
            Dim Product6 As String
            Dim Product7 As String

            'Product 1 part of number must be converted to letters
            Dim TmpProductCode As String = ProductCodeStep1.Substring(1, 2)
            ' Digits 1-2 of the example are 77, which is in range, so Product1 is M; a slice such
            ' as 16 gives 9.
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product1 = Chr(ProductCodeStep1.Substring(1, 2)).ToString
            Else
                Product1 = "9"
            End If
            ' In the example, digit 3 is 0.
            Product2 = ProductCodeStep1.Substring(3, 1) 'Forth # skips 

            'Product 3 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(3, 1)
            ' In the example, digit 3 is 0, so Product3 is 9.
            If Val(ProductCodeStep1.Substring(3, 1)) >= 65 AndAlso Val(ProductCodeStep1.Substring(3, 1)) <= 90 Then
                Product3 = Chr(ProductCodeStep1.Substring(4, 2)).ToString
            Else
                Product3 = "9"
            End If
            ' In the example, digit 6 is 7.
            Product4 = ProductCodeStep1.Substring(6, 1) 'Eigth # skips

            'Product 5 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(7, 2)
            ' Digits 7-8 of the example are 16, outside 65..90, so Product5 is 9.
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product5 = Chr(ProductCodeStep1.Substring(7, 2)).ToString
            Else
                Product5 = "9"
            End If
            ' In the example, digit 9 is 9.
            Product6 = ProductCodeStep1.Substring(9, 1) ' Tenth # skips

            'Product 7 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(10, 2)
            ' Digits 10-11 of the example are 65, which gives A for Product7.
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product7 = Chr(ProductCodeStep1.Substring(10, 2)).ToString
            Else
                Product7 = "9"
            End If


            ' Example result: 6, M, 0, 9, 7, 9, 9 and A give 6M09799A.
            GetCheckString = ProductCodeStep2 & Product1 & Product2 & Product3 & Product4 & Product5 & Product6 & Product7
        Catch
            ' Any failure returns this fixed literal, so a comparison with a real eight-character
            ' code fails.
            GetCheckString = "GetCheckString"
        End Try
        Return GetCheckString
    End Function
    ''' <summary>
    ''' Same derivation as GetCheckString, but the eight pieces are joined in reverse order. The
    ''' result is the reverse of GetCheckString for the same input: ABCDEFGH gives A99790M6.
    ''' </summary>
    Friend Shared Function GetCheckStringSNFA(ByVal ProductCode As String) As String
        Try

            Dim Num2 As String = (Asc(ProductCode.Substring(2, 1))).ToString
            Dim Num5 As String = (Asc(ProductCode.Substring(5, 1))).ToString
            Dim Num3 As String = (Asc(ProductCode.Substring(3, 1))).ToString
            Dim Num6 As String = (Asc(ProductCode.Substring(6, 1))).ToString
            Dim Num4 As String = (Asc(ProductCode.Substring(4, 1))).ToString
            Dim Num0 As String = (Asc(ProductCode.Substring(0, 1))).ToString
            Dim Num7 As String = (Asc(ProductCode.Substring(7, 1))).ToString
            Dim Num1 As String = (Asc(ProductCode.Substring(1, 1))).ToString

            Dim ProductCodeStep1 As String = Num2 & Num5 & Num3 & Num6 & Num4 & Num0 & Num7 & Num1

            Dim ProductCodeStep2 As String = ProductCodeStep1.Substring(0, 1) 'First number
            Dim Product1 As String
            Dim Product2 As String
            Dim Product3 As String
            Dim Product4 As String
            Dim Product5 As String
            Dim Product6 As String
            Dim Product7 As String

            'Product 1 part of number must be converted to letters
            Dim TmpProductCode As String = ProductCodeStep1.Substring(1, 2)
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product1 = Chr(ProductCodeStep1.Substring(1, 2)).ToString
            Else
                Product1 = "9"
            End If
            Product2 = ProductCodeStep1.Substring(3, 1) 'Forth # skips 

            'Product 3 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(3, 1)
            If Val(ProductCodeStep1.Substring(3, 1)) >= 65 AndAlso Val(ProductCodeStep1.Substring(3, 1)) <= 90 Then
                Product3 = Chr(ProductCodeStep1.Substring(4, 2)).ToString
            Else
                Product3 = "9"
            End If
            Product4 = ProductCodeStep1.Substring(6, 1) 'Eigth # skips

            'Product 5 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(7, 2)
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product5 = Chr(ProductCodeStep1.Substring(7, 2)).ToString
            Else
                Product5 = "9"
            End If
            Product6 = ProductCodeStep1.Substring(9, 1) ' Tenth # skips

            'Product 7 part of number must be converted to letters
            TmpProductCode = ProductCodeStep1.Substring(10, 2)
            If Val((TmpProductCode)) >= 65 AndAlso Val((TmpProductCode)) <= 90 Then
                Product7 = Chr(ProductCodeStep1.Substring(10, 2)).ToString
            Else
                Product7 = "9"
            End If


            GetCheckStringSNFA = Product7 & Product6 & Product5 & Product4 & Product3 & Product2 & Product1 & ProductCodeStep2
        Catch
            GetCheckStringSNFA = "GetCheckString"
        End Try
        Return GetCheckStringSNFA
    End Function


    ''' <summary>
    ''' Writes text to a file, replacing any existing content, and returns True. On failure it shows
    ''' the error, copies the message into ErrInfo and returns False.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            Using objReader As StreamWriter = New StreamWriter(FullPath)
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function
#End Region

End Class
