' Keeps the email service settings as named string preferences in a DataSet loaded from an XML
' file in the application data folder, and exposes fixed file names for the future-emails data and
' its layouts. The constructor derives the folder paths, creates the data and layout folders,
' writes a default settings file when none exists and loads it with PreferenceName as the primary
' key; GetValue and SetValue depend on that load. GetValue reads from memory only, while SetValue
' changes the row, waits for the file to be free and rewrites it. Errors are logged through
' LogError instead of being thrown.
#Region " Imports "

Imports System.IO
Imports System.Threading
Imports Gallanex.Common.Utilities

#End Region

Public Class Preferences_Services_Email

#Region " Variables "

    ''' <summary>
    ''' Must match the table name stored in the file, because GetValue and SetValue look the table
    ''' up by this name.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Private AssemblyInfo As New AssemblyInfo

    '//Project Variables
    Private oDataSetConfig As New System.Data.DataSet
    Private _FutureEmailsXMLFileName As String
    Private _xmlFileNameLayoutRegistrations As String
    Private _xmlFileNameLayoutDownloads As String
    Private _xmlFileNameLayoutTrialRegistrations As String
    Private _xmlFileNameLayoutFutureEmails As String
    Private _xmlFileNameLayoutResellers As String

#End Region

#Region " Properties "

    ''' <summary>
    ''' Holds a bare file name with no folder part, set by the constructor.
    ''' </summary>
    Public Property FutureEmailsXMLFileName() As String
        Get
            Return Me._FutureEmailsXMLFileName
        End Get
        Set(ByVal Value As String)
            Me._FutureEmailsXMLFileName = Value
        End Set
    End Property

#Region " XML Layout File Names "
    ''' <summary>
    ''' Like the other layout names in this region, this is a bare file name with no folder, set by
    ''' the constructor.
    ''' </summary>
    Public Property xmlFileNameLayoutFutureEmails() As String
        Get
            Return _xmlFileNameLayoutFutureEmails
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutFutureEmails = Value
        End Set
    End Property
    Public Property xmlFileNameLayoutRegistrations() As String
        Get
            Return _xmlFileNameLayoutRegistrations
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutRegistrations = Value
        End Set
    End Property
    Public Property xmlFileNameLayoutResellers() As String
        Get
            Return _xmlFileNameLayoutResellers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutResellers = Value
        End Set
    End Property
    Public Property xmlFileNameLayoutTrialRegistrations() As String
        Get
            Return _xmlFileNameLayoutTrialRegistrations
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutTrialRegistrations = Value
        End Set
    End Property
    Public Property xmlFileNameLayoutDownloads() As String
        Get
            Return _xmlFileNameLayoutDownloads
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLayoutDownloads = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Used as given; the constructor appends names to it directly.
    ''' </summary>
    Public Property AppDataFolder() As String
        Get
            Return Me._AppDataFolder
        End Get
        Set(ByVal Value As String)
            Me._AppDataFolder = Value
        End Set
    End Property

    Public Property AppACTDataBaseFolder() As String
        Get
            Return Me._AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            Me._AppACTDataBaseFolder = Value
        End Set
    End Property

    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return Me._AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            Me._AppACTDataBaseFilesFolder = Value
        End Set
    End Property

    Public Property AppLayoutFolder() As String
        Get
            Return Me._AppLayoutFolder
        End Get
        Set(ByVal Value As String)
            Me._AppLayoutFolder = Value
        End Set
    End Property

    Public Property AppLookupFolder() As String
        Get
            Return Me._AppLookupFolder
        End Get
        Set(ByVal Value As String)
            Me._AppLookupFolder = Value
        End Set
    End Property


    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' sAppDataFolder should end with a backslash, since the config file name is appended without a
    ''' separator: "C:\Data\" gives "C:\Data\Email.V5.Config.xml".
    ''' </summary>
    Public Sub New(ByVal sAppDataFolder As String)

        Try

            Me.AppDataFolder = sAppDataFolder
            ' Layout and lookup paths end with a backslash so file names can be appended directly.
            Me.AppLayoutFolder = sAppDataFolder & "\Layouts\"
            Me.AppLookupFolder = sAppDataFolder & "\Lookups\"
            Me.AppConfigFilename = Me.AppDataFolder & "Email.V5.Config.xml"
            Me.FutureEmailsXMLFileName = "FutureEmails.xml"
            Me.xmlFileNameLayoutRegistrations = "Registrations.Layout"
            Me.xmlFileNameLayoutTrialRegistrations = "TrialRegistrations.Layout"
            Me.xmlFileNameLayoutDownloads = "Downloads.Layout"
            Me.xmlFileNameLayoutFutureEmails = "FutureEmails.Layout"
            Me.xmlFileNameLayoutResellers = "Resellers.Layout"

            '//////////////////////////////////////////////////////////////////////////////
            '// Setup Config....
            '//
            If Me.FolderExists(Me.AppDataFolder) = False Then
                IO.Directory.CreateDirectory(Me.AppDataFolder)
            End If

            '//////////////////////////////////////////////////////////////////////////////
            '// Setup App Data Folders....
            '//
            If Me.FolderExists(Me.AppLayoutFolder) = False Then
                IO.Directory.CreateDirectory(Me.AppLayoutFolder)
            End If

            ' Defaults are written only when the file is missing; an existing file is never merged
            ' with new keys, so a key added below is absent from older files until SetValue adds
            ' it.
            If IO.File.Exists(Me.AppConfigFilename) = False Then

                Dim dsSchema As New System.Data.DataSet
                Dim dcColumn As DataColumn
                Dim dRow As DataRow
                Dim Pk(0) As DataColumn
                Dim dtConfig As New System.Data.DataTable(ConfigTableName)

                ' AutoIncrement gives the fifteen default rows ids 0 through 14 in the order they
                ' are added.
                dcColumn = dtConfig.Columns.Add("id", Type.GetType("System.Int32"))
                dcColumn.AutoIncrement = True

                dtConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
                dtConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))

                '//Setup Primary Key
                Pk(0) = dtConfig.Columns("PreferenceName")
                ' The key on PreferenceName makes a duplicate name throw on Rows.Add and lets
                ' Rows.Find look settings up by name.
                dtConfig.PrimaryKey = Pk

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "MasterSwitch"
                dRow("PreferenceValue") = "TRUE"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "CurrentLayout"
                dRow("PreferenceValue") = "BaseLayout.Layout"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.From.Name"
                ' Empty strings rather than DBNull, so GetValue returns String.Empty for the unset
                ' sender and server fields either way.
                dRow("PreferenceValue") = ""
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.From.EMail"
                dRow("PreferenceValue") = ""
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.SMTPServer.Host"
                dRow("PreferenceValue") = ""
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.SMTPServer.Username"
                dRow("PreferenceValue") = ""
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.SMTPServer.Password"
                dRow("PreferenceValue") = ""
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.Template.DownloadTrial"
                dRow("PreferenceValue") = "DownloadTrial.htm"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.FirstFollowUp.PhoneCallDate"
                ' Day counts are stored as strings, "2" here and "7", "14" and "28" below, and
                ' must be parsed by whoever reads them.
                dRow("PreferenceValue") = "2"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.7DayFollowUp.EmailTemplate"
                dRow("PreferenceValue") = "FirstFollowUp.htm"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.14DayFollowUp.EmailTemplate"
                dRow("PreferenceValue") = "14DayFollowUp.htm"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.28DayFollowUp.EmailTemplate"
                dRow("PreferenceValue") = "28DayFollowUp.htm"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.7DayFollowUp.EmailDate"
                dRow("PreferenceValue") = "7"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.14DayFollowUp.EmailDate"
                dRow("PreferenceValue") = "14"
                dtConfig.Rows.Add(dRow)

                dRow = dtConfig.NewRow()
                dRow("PreferenceName") = "Email.28DayFollowUp.EmailDate"
                dRow("PreferenceValue") = "28"
                dtConfig.Rows.Add(dRow)

                dsSchema.Tables.Add(dtConfig)
                '//Save the config file....
                dsSchema.WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)
                dsSchema.Tables.Remove(dtConfig)
                dsSchema.Dispose()

            End If

            '//////////////////////////////////////////////////////////////
            '// Retrieve Datasets
            '//
            With oDataSetConfig
                ' A file that cannot be read is not rebuilt here; the exception reaches the outer
                ' Catch and the DataSet keeps no settings table.
                .ReadXml(Me.AppConfigFilename)
                Dim Pk(0) As DataColumn
                Pk(0) = .Tables(0).Columns("PreferenceName")
                ' Rows.Find needs this key, so it is set after loading; duplicate names in the
                ' file make this throw and leave the table without a key.
                .Tables(0).PrimaryKey = Pk
            End With

        Catch ex As Exception
            ' Logged and swallowed, so the object is returned even without settings; GetValue then
            ' returns Nothing, and SetValue logs and returns Nothing.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Matches the trimmed name against the in-memory table as of the last load or SetValue; a
    ''' missing row and a DBNull value both give String.Empty.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String

        Dim oDataRow As DataRow

        Try

            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oDataRow Is Nothing Then
                Return String.Empty
            ElseIf oDataRow("PreferenceValue") Is Convert.DBNull Then
                Return String.Empty
            End If

            Return CType(oDataRow("PreferenceValue"), String)

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing, unlike String.Empty above, marks a failure such as a Nothing name or a
            ' table that never loaded.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts a row when the trimmed name is new, else overwrites the value, then saves the whole
    ''' DataSet; it returns Value only when the first write succeeds. The waits below block the
    ''' calling thread for up to about 5.1 seconds, plus 5 more on a retry.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try

            Dim oDataRow As DataRow
            Dim NewDataRow As DataRow

            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                NewDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                NewDataRow("PreferenceName") = AttributeName.Trim
                NewDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(NewDataRow)
            Else
                ' Rows added or changed here stay in memory even if every write below fails.
                oDataRow("PreferenceValue") = Value
            End If

            ' Waits while Computer.FileInUse reports the file busy, sleeping 100 ms per check;
            ' after 51 sleeps, about 5.1 seconds, the loop stops and the write is tried anyway.
            Dim Counter As Integer = 0
            While Computer.FileInUse(Me.AppConfigFilename)
                Thread.Sleep(100)
                Counter += 1
                If Counter > 50 Then
                    Exit While
                End If
            End While
            ' Written without schema, so on the next load ReadXml infers the columns from the data
            ' instead of using the declared types.
            oDataSetConfig.WriteXml(Me.AppConfigFilename)
            Return Value

        Catch ex As Exception
            ' A missing table means the settings never loaded, so the error is logged at once and
            ' no retry is made.
            If Not oDataSetConfig.Tables.Contains(ConfigTableName) Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return Nothing
            End If
            ' When the table is loaded, retries the save once after five seconds. Nothing is
            ' returned even when this retry succeeds, and only a second failure is logged.
            Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(Me.AppConfigFilename)
            Catch ex1 As Exception
                LogError.Write(ex1, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Shared check used by the constructor; DirectoryInfo.Exists is false for a missing path or
    ''' one naming a file, and a malformed path makes the DirectoryInfo constructor throw.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean

        Dim oDirectory As New System.IO.DirectoryInfo(FolderPath)

        Return oDirectory.Exists

    End Function

#End Region

End Class
