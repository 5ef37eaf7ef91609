' Keeps email-service preferences as name/value rows in a one-table DataSet that is saved to an
' XML config file in the application data folder. The constructor derives the folder and file
' paths and creates the data and layout folders. It writes a template config with default rows
' when the file is absent, then loads the file and keys the table on PreferenceName. GetValue and
' SetValue then look rows up by trimmed name through that key, and SetValue rewrites the whole
' file after every change.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Public Class Preferences_Services_Email

#Region "properties"
    ''' <summary>
    ''' Name of the only table in the config DataSet. The template is written under this name and
    ''' GetValue and SetValue find the table by it, so files written under another name would not be
    ''' found by either method.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' Root folder passed to the constructor. The config file name is appended to it with no
    ''' separator, so the value needs a trailing backslash for the file to sit inside the folder.
    ''' </summary>
    Private _AppDataFolder As String
    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal value As String)
            _AppDataFolder = value
        End Set
    End Property
    ''' <summary>
    ''' The constructor does not set the two folders below; they hold only what a caller assigns.
    ''' </summary>
    Private _AppACTDataBaseFolder As String
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property
    Private _AppACTDataBaseFilesFolder As String
    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor sets this to AppDataFolder plus a Layouts subfolder and creates it on disk.
    ''' </summary>
    Private _AppLayoutFolder As String
    Public Property AppLayoutFolder() As String
        Get
            Return _AppLayoutFolder
        End Get
        Set(ByVal value As String)
            _AppLayoutFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Derived the same way as AppLayoutFolder, but the constructor does not create this folder.
    ''' </summary>
    Private _AppLookupFolder As String
    Public Property AppLookupFolder() As String
        Get
            Return _AppLookupFolder
        End Get
        Set(ByVal value As String)
            _AppLookupFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Full path of the config XML. For example, AppDataFolder "C:\Data\" gives
    ''' "C:\Data\Email.V4.Config.xml". Every SetValue call rewrites this file.
    ''' </summary>
    Private _AppConfigFilename As String
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    Private AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' In-memory copy of the config file, loaded once in the constructor and written back whole by
    ''' SetValue. GetValue reads only this copy, so changes made to the file by another process
    ''' after construction are not seen, and the next SetValue overwrites them.
    ''' </summary>
    Private oDataSetConfig As New System.Data.DataSet

    Private _FutureEmailsXMLFileName As String
    Public Property FutureEmailsXMLFileName() As String
        Get
            Return _FutureEmailsXMLFileName
        End Get
        Set(ByVal Value As String)
            _FutureEmailsXMLFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' The layout file name properties hold bare file names. The constructor gives each a fixed
    ''' default ending in .Layout, and nothing here joins them to a folder.
    ''' </summary>
    Private _xmlFileNameLayoutRegistrations As String
    Public Property xmlFileNameLayoutRegistrations() As String
        Get
            Return _xmlFileNameLayoutRegistrations
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutRegistrations = Value
        End Set
    End Property

    Private _xmlFileNameLayoutFutureEmails As String
    Public Property xmlFileNameLayoutFutureEmails() As String
        Get
            Return _xmlFileNameLayoutFutureEmails
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutFutureEmails = Value
        End Set
    End Property

    Private _xmlFileNameLayoutResellers As String
    Public Property xmlFileNameLayoutResellers() As String
        Get
            Return _xmlFileNameLayoutResellers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutResellers = Value
        End Set
    End Property
    Private _xmlFileNameLayoutTrialRegistrations As String
    Public Property xmlFileNameLayoutTrialRegistrations() As String
        Get
            Return _xmlFileNameLayoutTrialRegistrations
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutTrialRegistrations = Value
        End Set
    End Property
    Private _xmlFileNameLayoutDownloads As String
    Public Property xmlFileNameLayoutDownloads() As String
        Get
            Return _xmlFileNameLayoutDownloads
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutDownloads = Value
        End Set
    End Property

#End Region

#Region "Dataset related"
    ''' <summary>
    ''' DataSet used to store Preferences to Disk.
    ''' </summary>
    Sub New(ByVal sAppDataFolder As String)
        ' The whole sequence sits in one Try. Any failure in folder creation, template writing or
        ' reading is logged and swallowed, so the object can exist without a loaded table.
        ' GetValue then fails inside its own Try and returns Nothing.
        Try
            AppDataFolder = sAppDataFolder
            ' The subfolder names bring their own leading separator, unlike the config file name
            ' below.
            AppLayoutFolder = sAppDataFolder & "\Layouts\"
            AppLookupFolder = sAppDataFolder & "\Lookups\"
            AppConfigFilename = AppDataFolder & "Email.V4.Config.xml"

            FutureEmailsXMLFileName = "FutureEmails.xml"

            xmlFileNameLayoutRegistrations = "Registrations.Layout"
            xmlFileNameLayoutTrialRegistrations = "TrialRegistrations.Layout"
            xmlFileNameLayoutDownloads = "Downloads.Layout"
            xmlFileNameLayoutFutureEmails = "FutureEmails.Layout"
            xmlFileNameLayoutResellers = "Resellers.Layout"

            ' The data folder has to exist before the template is written into it, because
            ' WriteXml does not create missing folders.
            If FolderExists(AppDataFolder) = False Then
                Directory.CreateDirectory(AppDataFolder)
            End If

            If FolderExists(AppLayoutFolder) = False Then
                Directory.CreateDirectory(AppLayoutFolder)
            End If


            ' Otherwise create the TEMPLATE File. 
            If File.Exists(AppConfigFilename) = False Then

                ' The template is written only when no config file exists, so an existing file
                ' keeps its stored values across restarts.
                Dim DsConfig As New DataSet
                Dim ConfigTable As DataTable = New DataTable(ConfigTableName)

                ' id auto-increments from 0, so the fifteen template rows get ids 0 to 14. No
                ' lookup in this class uses it.
                Dim column As DataColumn = ConfigTable.Columns.Add("id", Type.GetType("System.Int32"))
                column.AutoIncrement = True
                ConfigTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
                ConfigTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

                ' PreferenceName is the primary key, so adding a second row with the same name
                ' would throw a constraint error. Rows.Find in GetValue and SetValue searches this
                ' column.
                Dim PrimaryKey As DataColumn() = New DataColumn(0) {}
                PrimaryKey(0) = ConfigTable.Columns("PreferenceName")
                ConfigTable.PrimaryKey = PrimaryKey

                Dim Row As DataRow

                'Foll use case ** MASTER ON/OFF SWITCH **
                Row = ConfigTable.NewRow
                Row("PreferenceName") = "MasterSwitch"
                Row("PreferenceValue") = "TRUE"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "CurrentLayout"
                Row("PreferenceValue") = "BaseLayout.Layout"
                ConfigTable.Rows.Add(Row)

                ' Sender and SMTP settings start empty, so GetValue returns an empty string for
                ' them until SetValue stores a value.
                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.From.Name"
                Row("PreferenceValue") = ""
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.From.EMail"
                Row("PreferenceValue") = ""
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.SMTPServer.Host"
                Row("PreferenceValue") = ""
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.SMTPServer.Username"
                Row("PreferenceValue") = ""
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.SMTPServer.Password"
                Row("PreferenceValue") = ""
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.Template.DownloadTrial"
                Row("PreferenceValue") = "DownloadTrial.htm"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                ' Day counts are stored as strings ("2", "7", "14", "28"), like every other value,
                ' so whoever reads them must parse them.
                Row("PreferenceName") = "Email.FirstFollowUp.PhoneCallDate"
                Row("PreferenceValue") = "2"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.7DayFollowUp.EmailTemplate"
                Row("PreferenceValue") = "FirstFollowUp.htm"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.14DayFollowUp.EmailTemplate"
                Row("PreferenceValue") = "14DayFollowUp.htm"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.28DayFollowUp.EmailTemplate"
                Row("PreferenceValue") = "28DayFollowUp.htm"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.7DayFollowUp.EmailDate"
                Row("PreferenceValue") = "7"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.14DayFollowUp.EmailDate"
                Row("PreferenceValue") = "14"
                ConfigTable.Rows.Add(Row)

                Row = ConfigTable.NewRow
                Row("PreferenceName") = "Email.28DayFollowUp.EmailDate"
                Row("PreferenceValue") = "28"
                ConfigTable.Rows.Add(Row)

                DsConfig.Tables.Add(ConfigTable)
                ' WriteSchema embeds the column types and the key in the file, so the first
                ' ReadXml rebuilds id as Int32 rather than inferring every column as text.
                DsConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
                ' The table is detached and this DataSet disposed. The rest of the constructor
                ' works from the file on disk, not from this object.
                DsConfig.Tables.Remove(ConfigTable)
                DsConfig.Dispose()

            End If


            With oDataSetConfig
                ' Loads the file whether it was just written or already existed. The file holds
                ' only the config table, which is why Tables(0) below is that table.
                .ReadXml(AppConfigFilename)
                ' The key is set again after loading because SetValue writes with the default
                ' mode, which omits the schema. A file saved by SetValue therefore reloads with no
                ' key, and Rows.Find would fail without this step.
                Dim PrimaryKey As DataColumn() = New DataColumn(0) {}
                PrimaryKey(0) = .Tables(0).Columns("PreferenceName")
                .Tables(0).PrimaryKey = PrimaryKey
            End With
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet" & ":New")
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when no row has the trimmed name or the value is DBNull, and returns
    ''' Nothing only when the lookup itself throws, such as when the table was never loaded. Because
    ''' the DataSet's CaseSensitive defaults to false, "masterswitch" finds the MasterSwitch row.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim results As DataRow = _
                oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If results Is Nothing Then
                Return String.Empty
            Else
                If results("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    ' The Object column value converts to String implicitly because the code
                    ' relies on late binding with Option Strict off.
                    Return results("PreferenceValue")
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet" & ":GetValue")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Updates the row for the trimmed name, or adds one, then writes the entire DataSet back to
    ''' AppConfigFilename and returns Value. For example, SetValue(" Email.SMTPServer.Host ",
    ''' "mail1") finds the existing "Email.SMTPServer.Host" row and replaces its value.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        ' Records whether execution reached the write, so the Catch can tell a failed lookup from
        ' a failed write.
        Dim Saving As Boolean = False
        Try
            Dim results As DataRow = _
                oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If results Is Nothing Then
                Dim NewRow As DataRow
                NewRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ' The new row stores the trimmed name, the same form that lookups use.
                NewRow("PreferenceName") = AttributeName.Trim
                NewRow("PreferenceValue") = Value
                ' Tables(0) and Tables(ConfigTableName) are the same table, since the file holds
                ' only that one.
                oDataSetConfig.Tables(0).Rows.Add(NewRow)
            Else
                results("PreferenceValue") = Value
            End If

            ' Polls every 100 ms. The counter exits after the 51st sleep, about 5.1 s, and the
            ' write is then attempted even if the file is still reported in use.
            Dim AttemptCounter As Integer = 0
            While Gallanex.Common.Utilities.Computer.FileInUse(AppConfigFilename) = True
                Threading.Thread.Sleep(100)             'Wait 1/10 of a second
                AttemptCounter += 1
                If AttemptCounter > 50 Then
                    Exit While                        'Don't wait longer than 5 seconds.
                End If
            End While

            Saving = True
            ' Written without a schema. The constructor re-applies the PreferenceName key when the
            ' file is loaded again.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' A failure before the write returns Nothing. A failed write gets one retry after a
            ' 5 second pause: a successful retry returns Value, a failed retry Nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet" & ":SetValue")
            If Not Saving Then Return Nothing
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
                Return Value
            Catch exII As Exception
                Gallanex.Common.Utilities.LogError.Write(exII, "PreferencesDataSet" & ":SetValue")
                Return Nothing
            End Try
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Checks to see if the folder path exists
    ''' </summary>
    ''' <param name="FolderPath">String : folder path name eg "C:\MyDir"</param>
    ''' <returns>True = folder exists </returns>      
    Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        ' DirectoryInfo.Exists is false when the path names a file rather than a folder. In that
        ' case the constructor's CreateDirectory call throws, and its Catch logs the error.
        Dim mfol As New DirectoryInfo(FolderPath)
        Return mfol.Exists
    End Function


End Class
