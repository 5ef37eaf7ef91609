' Keeps a product's registration record in a typed DataSet backed by an XML file, and works out
' trial grace dates and subscription status for a plug-in. The constructor must run first: it
' picks the registration XML and trial marker paths from the plug-in mode and the supplied
' folders, settles SaltValue from a salt file, the session type or the processor id, and loads or
' creates the registration table. GraceDateAddon and GraceDaysRemainingAddon then read the
' encrypted grace date in row 0 and, when that read fails, rewrite it together with the marker
' file. IsSubscription checks the stored serial number locally, while CheckIsSubscription and
' CheckIsValidSerialNumber ask the web registration service and map its single returned row to
' True or False, treating network and other errors as True. The shared GetRegistrationDataPath
' locates the registration folder, and UpdateLicenseFile copies an earlier version's file into it.
Option Strict Off
Option Explicit On

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService.frmSubscriptionMessage
Imports System.IO
Imports System.Xml

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("Registration"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class Registration
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Contact object supplied by the host and used late-bound (allowed by Option Strict Off)
    ''' through fullname and Fields(name, True) in CheckIsValidSerialNumber; when it is Nothing,
    ''' contact details come from RegTable row 0 instead.
    ''' </summary>
    Friend _cContact As Object

    ''' <summary>
    ''' Full path of the registration XML, set in the constructor as the data folder plus a
    ''' mode-specific file name; GraceDateAddon deletes and rewrites this file.
    ''' </summary>
    Friend RegTableNameAndPath As String = String.Empty
    ''' <summary>
    ''' Full path of the trial marker file, made from the marker folder plus the sRegFile name;
    ''' GraceDateAddon writes the encrypted grace date here.
    ''' </summary>
    Friend RegTrialMarkerNameAndPath As String = String.Empty
    ''' <summary>
    ''' Key passed to both Security.Encrypt and Security.Decrypt for the grace date, so the
    ''' constructor must settle it before GraceDateAddon is read.
    ''' </summary>
    Friend SaltValue As String = String.Empty

    Friend _CompanyName As String = "Gallanex Computing"

    ReadOnly Property RegDataTable() As RegistrationDataTable
        Get
            Return RegTable
        End Get
    End Property

    Friend ReadOnly Property CompanyName()
        Get
            Return _CompanyName
        End Get
    End Property

    Friend _CompanyPhone As String = "+1 555 555 0100"
    Friend ReadOnly Property CompanyPhone()
        Get
            Return _CompanyPhone
        End Get
    End Property

    Friend _GraceDateAddon As Date

    ''' <summary>
    ''' Length of the trial grace period in days; GraceDateAddon adds it to today's date, so a read
    ''' on the 1st of a 31-day month produces the 31st.
    ''' </summary>
    Friend _GraceDaysAddon As Integer = 30
    Friend ReadOnly Property GraceDaysAddon() As Integer
        Get
            Return _GraceDaysAddon
        End Get
    End Property

    ''' <summary>
    ''' Returns the grace end date decrypted from ProductCodeID in RegTable row 0, and on first use
    ''' also writes today plus GraceDaysAddon, encrypted, to the marker file. If anything in the Try
    ''' fails, such as a missing row or an undecryptable value, it shows an error box, logs the
    ''' failure, recreates the marker file, stores the freshly encrypted date in row 0, rewrites the
    ''' registration XML and returns that new date. Every read can therefore touch the disk.
    ''' </summary>
    Friend ReadOnly Property GraceDateAddon() As Date
        Get
            Dim d As IO.StreamWriter
            Dim dt As Date = Now
            ' Dropping the time of day keeps the grace date a whole day: a read at 15:40 on the
            ' 1st becomes the 1st at midnight before the days are added.
            dt = dt.Date

            dt = dt.AddDays(GraceDaysAddon)
            Dim Encryptstr As String = Security.Encrypt(dt.ToShortDateString, SaltValue)
            Try
                ' The marker is written only when it is missing; an existing marker is left
                ' untouched, so later reads do not move the date it holds.
                If IO.File.Exists(RegTrialMarkerNameAndPath) = False Then
                    d = New System.IO.StreamWriter(RegTrialMarkerNameAndPath)
                    d.Write(Encryptstr)
                    d.Close()
                End If
                ' The returned date comes from the registration table, not from the marker file;
                ' in this branch the marker is only ever written.
                Return Date.Parse(Security.Decrypt(RegTable.Rows(0)("ProductCodeID"), SaltValue))
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("StreamWriter failed. Please contact your system administrator.", "Impact", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Dim l As LogFile = New LogFile(True, False, "Gallanex.UI.WebServices.v12")
                l.Write("StreamWriter failed in GraceDateAddon FAILED")
                ' Second attempt: any existing marker is deleted so the StreamWriter starts a
                ' fresh file. A failure here is only logged, and the row and XML are still updated
                ' below.
                Try
                    If IO.File.Exists(RegTrialMarkerNameAndPath) = True Then
                        System.IO.File.Delete(RegTrialMarkerNameAndPath)
                    End If
                    d = New System.IO.StreamWriter(RegTrialMarkerNameAndPath)
                    d.Write(Encryptstr)
                    d.Close()
                Catch ex2 As Exception
                    l.Write("StreamWriter failed in GraceDateAddon FAILED. Read/write privilages?")
                End Try

                ' Replaces the stored value with today plus GraceDaysAddon, so the date returned
                ' below is GraceDaysAddon days from the current day.
                RegTable.Rows(0)("ProductCodeID") = Encryptstr
                ' The old XML is deleted first, then WriteXml writes the whole table back to the
                ' same path.
                If IO.File.Exists(RegTableNameAndPath) = True Then
                    System.IO.File.Delete(RegTableNameAndPath)
                End If
                RegTable.WriteXml(RegTableNameAndPath)
                Return CDate(Security.Decrypt(Encryptstr, SaltValue))
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Whole days from today to GraceDateAddon, floored at zero: a grace date 12 days ahead gives
    ''' 12, and one that passed yesterday gives -1 and therefore 0. IIf returns an Object, which
    ''' Option Strict Off converts back to Integer. Reading this property runs GraceDateAddon with
    ''' all its file side effects.
    ''' </summary>
    Friend ReadOnly Property GraceDaysRemainingAddon() As Integer
        Get
            Dim i As Integer = CInt(DateDiff(DateInterval.Day, DateTime.Today, GraceDateAddon))
            Return IIf(i < 1, 0, i)
        End Get
    End Property

    ''' <summary>
    ''' Copies the registration XML of an earlier installed version to the folder returned by
    ''' GetRegistrationDataPath. Each check pairs one older file's presence with another version's
    ''' absence, and creates the plugins folder under the startup path before copying.
    ''' </summary>
    Public Shared Function UpdateLicenseFile(AssemblyInfo_FileNamePlugin As String) As Boolean
        Try
            Dim ImpactV7File As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V7\Gallanex.UI.Impact.v7\RegistrationDataHost.xml"
            Dim ImpactV8File As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V8\Gallanex.UI.Impact.v8\RegistrationDataHost.xml"
            Dim ImpactV9File As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V9\Gallanex.UI.Impact.v9\RegistrationDataHost.xml"
            Dim ImpactV10File As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V10\Gallanex.UI.Impact.v10\RegistrationDataHost.xml"
            Dim ImpactV11File As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V11\Gallanex.UI.Impact.v10\RegistrationDataHost.xml"
            Dim ImpactV12File As String = Registration.GetRegistrationDataPath(AssemblyInfo_FileNamePlugin) & "RegistrationDataHost.xml"

            If IO.File.Exists(ImpactV11File) = True And IO.File.Exists(ImpactV10File) = False Then
                If Not IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                IO.File.Copy(ImpactV11File, ImpactV12File)
            End If

            ' File.Copy is called without an overwrite flag, so it throws when the target already
            ' exists, and the empty Catch then ends the method. For example, with the V10 and V8
            ' files present and no V9 file, the V10 file is copied, and the later V8 copy throws
            ' and is swallowed.
            If IO.File.Exists(ImpactV10File) = True And IO.File.Exists(ImpactV9File) = False Then
                If Not IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                IO.File.Copy(ImpactV10File, ImpactV12File)
            End If

            If IO.File.Exists(ImpactV9File) = True And IO.File.Exists(ImpactV9File) = False Then
                If Not IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                IO.File.Copy(ImpactV9File, ImpactV12File)
            End If

            If IO.File.Exists(ImpactV8File) = True And IO.File.Exists(ImpactV9File) = False Then
                If Not IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                IO.File.Copy(ImpactV8File, ImpactV12File)
            End If

            If IO.File.Exists(ImpactV7File) = True And IO.File.Exists(ImpactV9File) = False Then
                If Not IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Plugins\Gallanex Computing\")
                IO.File.Copy(ImpactV7File, ImpactV12File)
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Returns the registration folder with a trailing backslash, so callers append a file name
    ''' directly, as UpdateLicenseFile does. When the startup path is itself the Plugins folder,
    ''' only the fixed subfolder is added; otherwise Plugins is inserted first. On an exception it
    ''' logs the error and returns an empty string.
    ''' </summary>
    Public Shared Function GetRegistrationDataPath(AssemblyInfo_FileNamePlugin As String) As String
        Try
            Dim sPath As String = String.Empty

            ' The comparison ignores case because the startup path is upper-cased before it is
            ' matched against the uppercase suffix, so a folder named plugins also matches.
            If Application.StartupPath.ToUpper.EndsWith("\PLUGINS") = True Then
                sPath = Application.StartupPath & "\Gallanex Computing\"
            Else
                sPath = Application.StartupPath & "\Plugins\Gallanex Computing\"
            End If

            ' Checked last, so a remote session overrides both branches above with a per-user
            ' folder under the roaming application data folder, named by the support folder and
            ' AssemblyInfo_FileNamePlugin.
            If SystemInformation.TerminalServerSession Then
                sPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & GallanexEnumorators.GallanexSupportFolder & "\" & AssemblyInfo_FileNamePlugin & "\"
            End If
            Return sPath
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationDataPath")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Registration XML file names, chosen by PluginMode in the constructor; modes without a file
    ''' name of their own share RegistrationDataHostXML.
    ''' </summary>
    Public Const RegistrationDataHostXML As String = "RegistrationDataHost.xml"
    Public Const RegistrationPBXHostXML As String = "RegistrationPBXHost.xml"
    Public Const RegistrationDymoHostXML As String = "RegistrationDymoHost.xml"
    Public Const RegistrationAutoHostXML As String = "RegistrationAutoHost.xml"
    Public Const RegistrationAIHostXML As String = "RegistrationAIHost.xml"
    Public Const RegistrationAIRHostXML As String = "RegistrationAIRHost.xml"

    Public Const RegistrationDataHostImpactXML As String = "RegistrationDataHost.xml"

    Public Const RegistrationPulseHostXML As String = "RegistrationPulseHost.xml"

    Friend _RegisterFileAddon As String = String.Empty
    ''' <summary>
    ''' Defaults to MainPluginMode until the constructor overwrites it. It selects both the
    ''' registration file name and which web service call CheckIsValidSerialNumber makes.
    ''' </summary>
    Friend _PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.MainPluginMode

    Friend Property PluginMode() As GallanexEnumorators.PluginMode
        Get
            Return _PluginMode
        End Get
        Set(ByVal value As GallanexEnumorators.PluginMode)
            _PluginMode = value
        End Set
    End Property

    Friend _ProductNameAddon As String = String.Empty
    Friend _ProductTitleAddon As String = String.Empty
    Friend _ProductDescriptionAddon As String = String.Empty
    Friend _ProductImageAddon As System.Drawing.Bitmap = Nothing

    Friend _ProductSKUAddon As String = String.Empty
    Friend _ProductVersionAddon As String = String.Empty
    Friend _AllowNoWebRegistrationAddon As Boolean = False
    Friend _URL As String = String.Empty
    Friend _WebHomePageAddon As String = String.Empty
    Friend _BetaReleaseAddon As Boolean = False
    Friend _NetWorkVersionAddon As Boolean = False


    Friend Property ProductSKUAddon() As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal value As String)
            _ProductSKUAddon = value
        End Set
    End Property

    Friend Property ProductVersionAddon() As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal value As String)
            _ProductVersionAddon = value
        End Set
    End Property

    Friend Property RegisterFileAddon() As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal value As String)
            _RegisterFileAddon = value
        End Set
    End Property

    Friend Property ProductNameAddon() As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property

    Friend Property ProductTitleAddon() As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal value As String)
            _ProductTitleAddon = value
        End Set
    End Property

    Friend Property ProductImageAddon() As System.Drawing.Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _ProductImageAddon = value
        End Set
    End Property

    Friend Property ProductDescriptionAddon() As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal value As String)
            _ProductDescriptionAddon = value
        End Set
    End Property

    Friend Property AllowNoWebRegistrationAddon() As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal value As Boolean)
            _AllowNoWebRegistrationAddon = value
        End Set
    End Property

    Friend Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property


    Friend Property WebHomePageAddon() As String
        Get
            Return _WebHomePageAddon
        End Get
        Set(ByVal value As String)
            _WebHomePageAddon = value
        End Set
    End Property

    Friend Property BetaReleaseAddon() As Boolean
        Get
            Return _BetaReleaseAddon
        End Get
        Set(ByVal value As Boolean)
            _BetaReleaseAddon = value
        End Set
    End Property

    Friend Property NetWorkVersionAddon() As Boolean
        Get
            Return _NetWorkVersionAddon
        End Get
        Set(ByVal value As Boolean)
            _NetWorkVersionAddon = value
        End Set
    End Property

    Private tableRegistration As RegistrationDataTable

    ''' <summary>
    ''' IncludeSchema writes the DataSet schema together with its data when the DataSet is
    ''' serialized.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Stores the product descriptors, then works out the file paths, the salt and the registration
    ''' table in that order; GraceDateAddon and the check methods rely on all three. Any exception
    ''' is logged and swallowed, so the object is still created even when later steps were skipped.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As System.Drawing.Bitmap, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, sWebHomePage As String, lBetaRelease As Boolean, lNetWorkVersion As Boolean, RegistrationDataPath As String, RegistrationMarkerDataPathPath As String)
        _cContact = cContact

        ProductImageAddon = sImage : Me.PluginMode = PluginMode
        ProductSKUAddon = sProductSKU : ProductVersionAddon = sProductVersion : ProductNameAddon = sProductName : ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile : ProductDescriptionAddon = sDescription
        WebHomePageAddon = sWebHomePage : BetaReleaseAddon = lBetaRelease : NetWorkVersionAddon = lNetWorkVersion

        Try
            ' The default file name is set before the Select, so the path is filled in even if the
            ' Select throws. For example, DymoModule with the folder C:\Data\ gives
            ' C:\Data\RegistrationDymoHost.xml.
            RegTableNameAndPath = RegistrationDataPath & RegistrationDataHostXML
            Try
                Select Case Me.PluginMode
                    Case GallanexEnumorators.PluginMode.PulseModule : RegTableNameAndPath = RegistrationDataPath & RegistrationPulseHostXML
                    Case GallanexEnumorators.PluginMode.AIModule : RegTableNameAndPath = RegistrationDataPath & RegistrationAIHostXML
                    Case GallanexEnumorators.PluginMode.AutomationModule : RegTableNameAndPath = RegistrationDataPath & RegistrationAutoHostXML
                    Case GallanexEnumorators.PluginMode.DymoModule : RegTableNameAndPath = RegistrationDataPath & RegistrationDymoHostXML
                    Case GallanexEnumorators.PluginMode.PBXModule : RegTableNameAndPath = RegistrationDataPath & RegistrationPBXHostXML
                    Case Else : RegTableNameAndPath = RegistrationDataPath & RegistrationDataHostXML
                End Select
            Catch ex As Exception
                Dim sEmpty As String = ""
            End Try

            RegTrialMarkerNameAndPath = RegistrationMarkerDataPathPath & sRegFile

            ' Both folders, as derived by Computer.JustPath, are created up front so the later
            ' ReadXml, WriteXml and marker writes have a directory to write into.
            If Not IO.Directory.Exists(Computer.JustPath(RegistrationDataPath)) Then IO.Directory.CreateDirectory(Computer.JustPath(RegistrationDataPath))
            If Not IO.Directory.Exists(Computer.JustPath(RegTrialMarkerNameAndPath)) Then IO.Directory.CreateDirectory(Computer.JustPath(RegTrialMarkerNameAndPath))

            Try
                ' When this salt file exists it is used before any other source, so runs from the
                ' same startup path keep the salt that was saved there.
                Dim cSaltValueFile As String = Application.StartupPath & "\Plugins\Gallanex Computing\ServerSalt.txt"
                If IO.File.Exists(cSaltValueFile) = True Then
                    SaltValue = Computer.GetTextFromFile(cSaltValueFile)
                Else
                    Try
                        If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                            ' The salt source depends on the first three letters of SessionName,
                            ' upper-cased. ICA sessions, and RDP sessions on a server OS, save the
                            ' processor-based salt to the salt file; console and all other
                            ' sessions compute it without saving. A SessionName shorter than three
                            ' characters makes Substring throw, which is handled by the catch
                            ' below.
                            Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                                Case "ICA"
                                    Try
                                        SaltValue = Computer.GetProcessorId()
                                    Catch ex As Exception
                                        ' Fixed fallback used when the processor id can't be read;
                                        ' it is still saved, so later runs read it back from the
                                        ' file.
                                        SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                                    End Try
                                    Computer.SaveTextToFile(SaltValue, cSaltValueFile)
                                Case "RDP"
                                    Try
                                        If OSInfo.GetIsOSServer() = True Then
                                            Try
                                                SaltValue = Computer.GetProcessorId()
                                            Catch ex As Exception
                                                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                                            End Try
                                            Computer.SaveTextToFile(SaltValue, cSaltValueFile)
                                        Else
                                            SaltValue = Computer.GetProcessorId()
                                        End If
                                    Catch ex As Exception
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
                        ' When SessionName can't be evaluated, the same rule applies: server
                        ' systems save the salt to the file, and other systems compute it each
                        ' time.
                        If OSInfo.GetIsOSServer() = True Then
                            Try
                                SaltValue = Computer.GetProcessorId()
                            Catch ex2 As Exception
                                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
                            End Try
                            Computer.SaveTextToFile(SaltValue, cSaltValueFile)
                        Else
                            SaltValue = Computer.GetProcessorId()
                        End If
                        LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                    End Try
                End If
            Catch ex2 As Exception
                ' A failure outside the inner handlers, such as an error reading the salt file,
                ' falls back to the fixed salt string.
                SaltValue = "FALLBACK_SALT_PLACEHOLDER"
            End Try


            RegTable = New RegistrationDataTable
            ' Loads an existing registration XML; otherwise CreateRegTableNameandPath is called to
            ' create it.
            If File.Exists(RegTableNameAndPath) = True Then
                RegTable.ReadXml(RegTableNameAndPath)
            Else
                CreateRegTableNameandPath()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Registration:New")
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the serial number stored in RegTable row 0, with no web call: an empty value
    ''' gives False and anything else gives True. Reading row 0 throws if the table has no rows.
    ''' </summary>
    Public Function IsSubscription() As Boolean
        Dim l As LogFile = New LogFile(True, False, "Gallanex.UI.WebServices")

        l.Write("IsSubscription Before ")
        Dim sSerialNumber As String = RegTable.Rows(0)("SerialNumber")

        If sSerialNumber = String.Empty Then
            l.Write("IsSubscription Empty SerialNumber")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Asks the web service for the status of serialnumber and expects exactly one row; zero or
    ''' several rows give False. Type ACT returns True only when subscription is "0" or "1", so "2"
    ''' gives False. Any other type shows frmSubscriptionMessage when lDisplayMessage is True; after
    ''' that, DIS returns lDisplayMessage and every other type returns False. Web and other
    ''' exceptions are logged and return True.
    ''' </summary>
    Friend Function CheckIsSubscription(serialnumber As String, lDisplayMessage As Boolean) As Boolean
        Dim l As LogFile = New LogFile(True, True, "Gallanex.UI.WebServices")
        l.Write("CheckSubscription serialnumber=" & serialnumber)
        Try
            l.Write("CheckSubscription TRY")
            Dim DW As New WebRegistration.WebRegistration
            l.Write("CheckSubscription serialnumber=" & serialnumber)
            Dim dt As DataTable = DW.ImpactV8GetSubscriptionStatus(serialnumber)
            l.Write("CheckSubscription rowcount=" & dt.Rows.Count.ToString)

            If dt.Rows.Count = 1 Then
                Dim dr As DataRow = dt.Rows(0)
                If dr("type").ToString.ToUpper = "ACT" Then
                    l.Write("CheckSubscription type=ACT subscription=" & dr("subscription").ToString)
                    If dr("subscription").ToString = "0" Or dr("subscription").ToString = "1" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Try
                        l.Write("CheckSubscription type=" & dr("type").ToString.ToUpper)
                        If lDisplayMessage = True Then
                            Dim s As New frmSubscriptionMessage(dr)
                            s.ShowDialog()
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "frmSubscriptionMessage:show")
                    End Try
                End If
                ' Reached only for non-ACT rows, because the ACT branch returns in both of its
                ' cases.
                If dr("type").ToString.ToUpper = "DIS" Then
                    If lDisplayMessage = True Then
                        l.Write("CheckSubscription type=DIS lDisplayMessage=FALSE")
                        Return True
                    Else
                        l.Write("CheckSubscription type=DIS lDisplayMessage=TRUE")
                        Return False
                    End If
                Else
                    l.Write("CheckSubscription type=???")
                    Return False
                End If
            Else
                l.Write("CheckSubscription dt.Rows.Count")
                Return False
            End If
        Catch ex As System.Net.WebException
            l.Write("CheckSubscription WebException")
            If ex.InnerException Is Nothing = False Then
                LogError.Write(ex, "CheckSubscription:Error = " & ex.InnerException.ToString)
            Else
                LogError.Write(ex, "CheckSubscription:Error")
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CheckSubscription:Error")
            Return True
        Finally
            l.Write("CheckSubscription After ")
            l.Close()
        End Try
    End Function
    ''' <summary>
    ''' Version of the entry assembly, or of the calling assembly when there is no entry assembly,
    ''' as happens when the code is hosted by an unmanaged process; it is passed to
    ''' ImpactGetSubscriptionStatus.
    ''' </summary>
    Private ReadOnly Property ACTVersion() As Version
        Get
            'Get the reference to the assembly that this application is
            'derived from (i.e. the startup assembly).
            Dim asm As System.Reflection.Assembly = Nothing
            If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
                asm = System.Reflection.Assembly.GetCallingAssembly
            Else
                asm = System.Reflection.Assembly.GetEntryAssembly
            End If
            Return asm.GetName.Version
        End Get
    End Property


    ''' <summary>
    ''' Validates serialnumber with the web service call that matches PluginMode. ActOnMeetingModule
    ''' uses the tables query; the main, Dymo, PBX and AI modes send product and contact details
    ''' together with a fingerprint; all other modes use the modules query with the mode name. A
    ''' single ACT row returns True, any other single row shows frmSubscriptionMessage and returns
    ''' False, and zero or several rows give False.
    ''' </summary>
    Friend Function CheckIsValidSerialNumber(serialnumber As String) As Boolean
        Dim l As LogFile = New LogFile(True, True, "Gallanex.UI.WebServices")
        l.Write("CheckSubscription serialnumber=" & serialnumber)
        Try
            l.Write("CheckSubscription TRY")
            Dim DW As New WebRegistration.WebRegistration
            l.Write("CheckSubscription serialnumber=" & serialnumber)
            l.Write("CheckSubscription pluginmode=" & PluginMode.ToString)
            Dim dt As DataTable
            If PluginMode = GallanexEnumorators.PluginMode.ActOnMeetingModule Then
                dt = DW.ImpactV8GetSubscriptionStatus_Tables(serialnumber)
            Else
                If (PluginMode = GallanexEnumorators.PluginMode.MainPluginMode Or
                    PluginMode = GallanexEnumorators.PluginMode.DymoModule Or
                    PluginMode = GallanexEnumorators.PluginMode.PBXModule Or
                    PluginMode = GallanexEnumorators.PluginMode.AIModule
                    ) Then
                    ' Computed by FingerPrint.Value from serialnumber and sent along with the
                    ' status request.
                    Dim fp As String = FingerPrintSecurity.FingerPrint.Value(serialnumber)
                    If _cContact Is Nothing Then
                        ' Without a host contact object, the contact, company, email and phone
                        ' values come from the stored registration row 0.
                        dt = DW.ImpactGetSubscriptionStatus(serialnumber, ProductVersionAddon, ACTVersion.ToString, RegTable.Rows(0)("Contact").ToString, RegTable.Rows(0)("Company").ToString, RegTable.Rows(0)("Email").ToString, RegTable.Rows(0)("Phone").ToString, ProductSKUAddon, PluginMode.ToString, ProductVersionAddon, ProductNameAddon, ProductTitleAddon, fp)
                    Else
                        ' These are late-bound member calls on _cContact, allowed by Option Strict
                        ' Off; the field names are passed to Fields exactly as written.
                        dt = DW.ImpactGetSubscriptionStatus(serialnumber, ProductVersionAddon, ACTVersion.ToString, _cContact.fullname, _cContact.Fields("TBL_CONTACT.COMPANYNAME", True),
                                                        _cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True), _cContact.Fields("TBL_CONTACT.BUSINESS_PHONE", True),
                                                        ProductSKUAddon, PluginMode.ToString, ProductVersionAddon, ProductNameAddon, ProductTitleAddon, fp)
                    End If
                Else
                    dt = DW.ImpactV8GetSubscriptionStatus_Modules(serialnumber, PluginMode.ToString)
                End If
            End If
            l.Write("CheckSubscription rowcount=" & dt.Rows.Count.ToString)
            If dt.Rows.Count = 1 Then
                Dim dr As DataRow = dt.Rows(0)
                If dr("type").ToString.ToUpper = "ACT" Then
                    l.Write("CheckSubscription type=ACT subscription=" & dr("subscription").ToString)
                    Return True
                Else
                    Try
                        l.Write("CheckSubscription type=" & dr("type").ToString.ToUpper)
                        Dim s As New frmSubscriptionMessage(dr)
                        s.ShowDialog()
                        Return False
                    Catch ex As Exception
                        LogError.Write(ex, "frmSubscriptionMessage:show")
                    End Try
                End If
                ' Reached only when showing frmSubscriptionMessage throws, since both the ACT
                ' branch and the dialog path return first; in that case DIS gives True and any
                ' other type gives False.
                If dr("type").ToString.ToUpper = "DIS" Then
                    l.Write("CheckSubscription type=DIS ")
                    Return True
                Else
                    l.Write("CheckSubscription type=???")
                    Return False
                End If
            Else
                l.Write("CheckSubscription dt.Rows.Count")
                Return False
            End If
        Catch ex As System.Net.WebException
            l.Write("CheckSubscription WebException")
            If ex.InnerException Is Nothing = False Then
                LogError.Write(ex, "CheckSubscription:Error = " & ex.InnerException.ToString)
            Else
                LogError.Write(ex, "CheckSubscription:Error")
            End If
            ' Network failures count as valid, so the caller carries on when the service can't be
            ' reached; any other exception below is treated the same way.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CheckSubscription:Error")
            Return True
        Finally
            l.Write("CheckSubscription After ")
            l.Close()
        End Try
    End Function

End Class
