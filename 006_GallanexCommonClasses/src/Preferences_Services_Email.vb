' Keeps email preferences as name/value rows in an XML-backed DataSet in the application data
' folder. The constructor may run the preference upgrade steps, builds paths from the given
' folder, creates folders, writes a default config file if none exists, then loads it with
' PreferenceName as primary key. GetValue and SetValue look rows up by trimmed name through that
' key, so they depend on the constructor's load having succeeded. SetValue changes the in-memory
' row and then rewrites the whole file. Errors are logged, not thrown, so a failed load leaves an
' empty DataSet and later calls return Nothing.
Imports System.IO
Imports System.Threading
Imports Gallanex.Common.Utilities

Public Class Preferences_Services_Email


#Region "Variables"
    ''' <summary>
    ''' GetValue and SetValue find the table by this name, while the constructor sets the key
    ''' through Tables(0); both are the same table when the file holds a single table named this
    ''' way, as the default file does.
    ''' </summary>
    Private Const ConfigTableName = "ConfigDataSet"
    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Dim AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Loaded once by the constructor and kept for the object's lifetime; every read and write goes
    ''' through this copy, not the file.
    ''' </summary>
    Dim oDataSetConfig As New DataSet

    Public Property FutureEmailsXMLFileName As String
    Public Property xmlFileNameLayoutFutureEmails As String
    Public Property xmlFileNameLayoutRegistrations As String
    Public Property xmlFileNameLayoutResellers As String
    Public Property xmlFileNameLayoutTrialRegistrations As String
    Public Property xmlFileNameLayoutDownloads As String
#End Region

#Region "Properties"

    Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal value As String)
            _AppDataFolder = value
        End Set
    End Property
    Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property
    Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property
    Property AppLayoutFolder() As String
        Get
            Return _AppLayoutFolder
        End Get
        Set(ByVal value As String)
            _AppLayoutFolder = value
        End Set
    End Property
    Property AppLookupFolder() As String
        Get
            Return _AppLookupFolder
        End Get
        Set(ByVal value As String)
            _AppLookupFolder = value
        End Set
    End Property
    Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ByVal sAppDataFolder As String)
        Try

            ' The test is only whether the support folder exists; when it is absent, both upgrade
            ' steps run in this order before any path below is built.
            If Not System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath + GallanexEnumorators.GallanexSupportFolder) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            AppDataFolder = sAppDataFolder
            ' The config file name is joined without a separator, so the folder must end with one:
            ' "C:\Data\" gives "C:\Data\Email.V7.Config.xml", but "C:\Data" gives
            ' "C:\DataEmail.V7.Config.xml".
            AppLayoutFolder = sAppDataFolder & "\Layouts\"
            AppLookupFolder = sAppDataFolder & "\Lookups\"
            AppConfigFilename = AppDataFolder & "Email.V7.Config.xml"
            ' These are bare file names; no folder is joined to them here.
            FutureEmailsXMLFileName = "FutureEmails.xml"
            xmlFileNameLayoutRegistrations = "Registrations.Layout"
            xmlFileNameLayoutTrialRegistrations = "TrialRegistrations.Layout"
            xmlFileNameLayoutDownloads = "Downloads.Layout"
            xmlFileNameLayoutFutureEmails = "FutureEmails.Layout"
            xmlFileNameLayoutResellers = "Resellers.Layout"

            ' Only the data and layout folders are created; the lookup folder path is set but not
            ' created here.
            If Not FolderExists(AppDataFolder) Then
                Directory.CreateDirectory(AppDataFolder)
            End If

            If Not FolderExists(AppLayoutFolder) Then
                Directory.CreateDirectory(AppLayoutFolder)
            End If

            ' Defaults are written only when the file is absent, so an existing file never gains
            ' new default rows; SetValue adds rows as they are set.
            If Not System.IO.File.Exists(AppConfigFilename) Then
                Dim dsConfig As New DataSet

                Dim dt As DataTable
                Dim dc As DataColumn
                dt = New DataTable(ConfigTableName)
                ' id auto-increments, but the key is PreferenceName, so adding a second row with
                ' the same name raises a ConstraintException.
                dc = dt.Columns.Add("id", Type.GetType("System.Int32"))
                dc.AutoIncrement = True
                dt.Columns.Add("PreferenceName", Type.GetType("System.String"))
                dt.Columns.Add("PreferenceValue", Type.GetType("System.String"))
                Dim dcCols(0) As DataColumn
                dcCols(0) = dt.Columns("PreferenceName")
                dt.PrimaryKey = dcCols

                Dim dr As DataRow = dt.NewRow()
                dr("PreferenceName") = "MasterSwitch"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "CurrentLayout"
                dr("PreferenceValue") = "BaseLayout.Layout"
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.From.Name"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.From.EMail"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.SMTPServer.Host"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.SMTPServer.Username"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.SMTPServer.Password"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                dr = dt.NewRow()
                dr("PreferenceName") = "Email.Template.DownloadTrial"
                dr("PreferenceValue") = "DownloadTrial.htm"
                dt.Rows.Add(dr)

                'Follow up phone call and email template defaults
                dr = dt.NewRow()
                ' All values, numbers included, are stored as strings; callers must parse them.
                dr("PreferenceName") = "Email.FirstFollowUp.PhoneCallDate"
                dr("PreferenceValue") = "2"
                dt.Rows.Add(dr)
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.7DayFollowUp.EmailTemplate"
                dr("PreferenceValue") = "FirstFollowUp.htm"
                dt.Rows.Add(dr)
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.14DayFollowUp.EmailTemplate"
                dr("PreferenceValue") = "14DayFollowUp.htm"
                dt.Rows.Add(dr)
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.28DayFollowUp.EmailTemplate"
                dr("PreferenceValue") = "28DayFollowUp.htm"
                dt.Rows.Add(dr)

                'Follow-up email date defaults
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.7DayFollowUp.EmailDate"
                dr("PreferenceValue") = "7"
                dt.Rows.Add(dr)
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.14DayFollowUp.EmailDate"
                dr("PreferenceValue") = "14"
                dt.Rows.Add(dr)
                dr = dt.NewRow()
                dr("PreferenceName") = "Email.28DayFollowUp.EmailDate"
                dr("PreferenceValue") = "28"
                dt.Rows.Add(dr)

                dsConfig.Tables.Add(dt)
                ' WriteSchema embeds the column types and key in the file so a later ReadXml
                ' restores them.
                dsConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
                dsConfig.Tables.Remove(dt)
                dsConfig.Dispose()
            End If

            With oDataSetConfig
                ' ReadXml reads whatever layout the file has. SetValue writes without a schema, so
                ' after its first save the columns are inferred as strings and no key is restored.
                ' The key is therefore set again here every time.
                .ReadXml(AppConfigFilename)
                Dim dcCols(0) As DataColumn
                dcCols(0) = .Tables(0).Columns("PreferenceName")
                .Tables(0).PrimaryKey = dcCols
            End With
        Catch ex As Exception
            ' The object is still created after a failure here, possibly with no table loaded.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

#End Region

#Region "Procedures"

    ''' <summary>
    ''' True only if the directory exists now; a path to a file, not a directory, gives False.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim FolderPath1 As New System.IO.DirectoryInfo(FolderPath)
        Return FolderPath1.Exists
    End Function
#End Region

    ''' <summary>
    ''' The debugger steps over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim dr As DataRow
            ' Find needs the primary key set in the constructor; without it the exception is
            ' caught and Nothing is returned. Trimming lets " MasterSwitch " match "MasterSwitch".
            dr = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            ' A missing row and a null value both give String.Empty; only an exception gives
            ' Nothing, so callers can tell a failure from an empty setting.
            If dr Is Nothing Then Return String.Empty

            If dr("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(dr("PreferenceValue"), String)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim dr As DataRow
            dr = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                ' An unknown name adds a new row under its trimmed name rather than failing, so
                ' any name can be stored.
                dr = oDataSetConfig.Tables(ConfigTableName).NewRow
                dr("PreferenceName") = AttributeName.Trim
                dr("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(dr)
            Else
                dr("PreferenceValue") = Value
            End If
            ' Polls every 100 ms. The loop exits once the counter reaches 51, about 5.1 s, and
            ' then writes whether or not the file is still in use.
            Dim iFileTimeOut As Integer = 0
            While Computer.FileInUse(AppConfigFilename) = True
                Thread.Sleep(100)
                iFileTimeOut += 1
                If iFileTimeOut > 50 Then Exit While
            End While
            ' Rewrites the whole DataSet without a schema, replacing the file; the reload in the
            ' constructor depends on restoring the key afterwards.
            oDataSetConfig.WriteXml(AppConfigFilename)
            ' On success, the caller gets back the value it passed in.
            Return Value
        Catch ex As Exception
            ' A missing table means the constructor's load did not produce it, so the error is
            ' only logged, with no retry.
            If Not oDataSetConfig.Tables.Contains(ConfigTableName) Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return Nothing
            End If
            ' When the table is loaded, waits 1 s and retries the write once. Any first failure
            ' returns Nothing, even when the retry succeeds; the change stays in memory either way.
            Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
End Class
