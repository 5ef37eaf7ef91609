' Keeps SmartNotes preferences as name/value rows in an XML-backed DataSet under a preference
' folder, and reads and writes rule datasets stored as XML in a shared folder. The constructor
' sets the folder, then the database name, then the config path. It writes a default template when
' the file is missing and rebuilds the file from defaults when it cannot be read. GetValue and
' SetValue work on the loaded table, keyed by PreferenceName, and SetValue rewrites the whole file
' on each call. A shared function reconciles a stored user list with the host's available calendar
' users.
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Public Class Preferences_SmartNotes

    ''' <summary>
    ''' The template is written under this table name, and every lookup finds the table by it.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' The constructor sets this to a fixed file name inside PreferenceFolder. CreateConfigXMlFile
    ''' writes to this path, so it must be set before that method runs.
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


#Region "properties"

    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    ''' <summary>
    ''' Starting value until the constructor assigns a name. The two-argument constructor passes an
    ''' empty string, which places the database folder directly at CurrentDatabase\ under
    ''' PreferenceFolder.
    ''' </summary>
    Private _CurrentDatabaseName As String = "DATABASENAME"

    ''' <summary>
    ''' Stored as the strings "TRUE" and "FALSE". Only an exact "TRUE" reads as True, so "true" or a
    ''' missing entry gives False. Setting the property saves the file through SetValue.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
        End Set
    End Property
    Public Property PreferenceFolder() As String
        Get
            ' The getter appends a trailing backslash to the stored field, so joins such as
            ' PreferenceFolder & "name.xml" land inside the folder. It throws if the folder was
            ' never set.
            If _PreferenceFolder.EndsWith("\") = False Then
                _PreferenceFolder &= "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            ' Setting the property also creates the folder on disk, and any creation error
            ' propagates to the caller.
            _PreferenceFolder = value
            Try
                If Directory.Exists(_PreferenceFolder) = False Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Follows the same trailing-backslash rule. When the constructor gets an empty shared
            ' folder this field stays Nothing, so this getter, and LoadRules and SaveRules which
            ' use it, then throw.
            If _PreferenceFolderShared.EndsWith("\") = False Then
                _PreferenceFolderShared &= "\"
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            _PreferenceFolderShared = value

        End Set
    End Property

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Name As String)
            ' The setter reads CurrentDatabaseFolder, which is built from PreferenceFolder, so
            ' PreferenceFolder has to be set first.
            _CurrentDatabaseName = Name

            If Directory.Exists(CurrentDatabaseFolder) = False Then Directory.CreateDirectory(CurrentDatabaseFolder)
        End Set
    End Property

    ''' <summary>
    ''' Each Database will have its own folder for storing files
    ''' </summary>
    ''' <remarks>This will create the folder on disk if required</remarks>
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' For example, PreferenceFolder "C:\Prefs" and database "Sales" give
            ' "C:\Prefs\CurrentDatabase\Sales\". Each read creates the folder if it is missing.
            Dim FolderName As String = PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
            If Directory.Exists(FolderName) = False Then Directory.CreateDirectory(FolderName)
            Return FolderName
        End Get
    End Property
    ''' <summary>
    ''' Location to store the XML file used to hold the ColorRule data
    ''' </summary>
    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            Return PreferenceFolder & "\ColorRules.xml"
        End Get
    End Property
#End Region


#Region "Dataset related"
    ''' <summary>
    ''' Loaded in the constructor and written back whole by SetValue. It is the only copy GetValue
    ''' reads.
    ''' </summary>
    Private oDataSetConfig As New System.Data.DataSet

    ''' <summary>
    ''' DataSet used to store Preferences to Disk.
    ''' </summary>
    Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        ' Delegates to the full constructor with an empty database name.
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
    End Sub

    Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            ' Order matters here: PreferenceFolder comes before CurrentDatabaseName, whose setter
            ' uses it, and before AppConfigFilename, which is built from it.
            PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName

            AppConfigFilename = PreferenceFolder & "Gallanex.UI.SmartNotes.v4.Config.xml"

            ' An empty shared folder skips this block and leaves PreferenceFolderShared unset. A
            ' non-empty one gets a fixed subfolder path appended, and that folder is created.
            If sPreferenceFolderShared <> String.Empty Then
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\SmartNotes\"
                If Directory.Exists(PreferenceFolderShared) = False Then
                    Directory.CreateDirectory(PreferenceFolderShared)
                End If
            End If

            'Create the Folder if its not there
            If Directory.Exists(PreferenceFolder) = False Then Directory.CreateDirectory(PreferenceFolder)


            ' Otherwise create the TEMPLATE File. 
            If File.Exists(AppConfigFilename) = False Then CreateConfigXMlFile()


            ' If the first read fails, the Catch deletes the file, writes the defaults template,
            ' and uses Reset to drop any partly loaded tables before reading again. Every stored
            ' value is then replaced by the defaults. A failure in that second read reaches the
            ' outer Catch and is rethrown to the caller.
            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    ' The key is re-applied because SetValue writes without a schema, so a
                    ' reloaded file carries no key, and Rows.Find needs one.
                    Dim PrimaryKey As DataColumn() = New DataColumn(0) {}
                    PrimaryKey(0) = .Tables(0).Columns("PreferenceName")
                    .Tables(0).PrimaryKey = PrimaryKey
                Catch ex As Exception
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .Reset()
                    .ReadXml(AppConfigFilename)
                    Dim PrimaryKey As DataColumn() = New DataColumn(0) {}
                    PrimaryKey(0) = .Tables(0).Columns("PreferenceName")
                    .Tables(0).PrimaryKey = PrimaryKey
                End Try
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Writes a fresh template with ten default rows, overwriting AppConfigFilename. It does not
    ''' touch oDataSetConfig, so the caller must read the file again afterwards, as the constructor
    ''' does.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim DsConfig As New DataSet
        Dim ConfigTable As DataTable = New DataTable(ConfigTableName)

        Dim column As DataColumn = ConfigTable.Columns.Add("id", Type.GetType("System.Int32"))
        column.AutoIncrement = True
        ConfigTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        ConfigTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        ' PreferenceName is the key, so adding two rows with the same name here would throw.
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
        Row("PreferenceName") = "AutoStartSideKick"
        Row("PreferenceValue") = "FALSE"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "ACTOLDDBMode"
        Row("PreferenceValue") = "FALSE"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "EntityDataMode"
        Row("PreferenceValue") = "0"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "DefaultFontName"
        Row("PreferenceValue") = "Arial"
        ConfigTable.Rows.Add(Row)

        ' Numbers and flags are stored as strings such as "12" and "TRUE", and whoever reads them
        ' must parse them.
        Row = ConfigTable.NewRow
        Row("PreferenceName") = "DefaultFontSize"
        Row("PreferenceValue") = "12"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "DefaultFontBold"
        Row("PreferenceValue") = "TRUE"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "SmartNote.ShowRullUpButton"
        Row("PreferenceValue") = "FALSE"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "SmartNote.DefaultWidth"
        Row("PreferenceValue") = "200"
        ConfigTable.Rows.Add(Row)

        Row = ConfigTable.NewRow
        Row("PreferenceName") = "SmartNote.DefaultHeight"
        Row("PreferenceValue") = "175"
        ConfigTable.Rows.Add(Row)

        DsConfig.Tables.Add(ConfigTable)
        ' WriteSchema keeps the column types and key in the template, whereas later writes by
        ' SetValue omit them.
        DsConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        DsConfig.Tables.Remove(ConfigTable)
        DsConfig.Dispose()

    End Sub

    ''' <summary>
    ''' Returns an empty string for a missing name or a DBNull value. Any exception is rethrown to
    ''' the caller rather than turned into a return value.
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
                    Return results("PreferenceValue")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds or updates the row for the trimmed name, waits up to about 5.1 s while the file is
    ''' reported in use, rewrites the whole file and returns Value.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim results As DataRow = _
                oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If results Is Nothing Then
                Dim NewRow As DataRow
                NewRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                NewRow("PreferenceName") = AttributeName.Trim
                NewRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(NewRow)
            Else
                results("PreferenceValue") = Value
            End If

            Dim AttemptCounter As Integer = 0
            While Gallanex.Common.Utilities.Computer.FileInUse(AppConfigFilename) = True
                Threading.Thread.Sleep(100)             'Wait 1/10 of a second
                AttemptCounter += 1
                If AttemptCounter > 50 Then
                    Exit While                        'Don't wait longer than 5 seconds.
                End If
            End While

            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' Any failure, including one that happens before the write, leads to a 5 s pause and a
            ' second write. If that write also fails, the first exception is rethrown, not the
            ' retry's.
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
                Return Value
            Catch exII As Exception
                Throw ex
            End Try
        End Try
    End Function


    ''' <summary>
    ''' Reads SmartRules.XML from the shared folder into a new typed dataset, or builds the file
    ''' through CreateSmartRulesXMLFile when it is missing. PreferenceFolderShared must be set for
    ''' either path.
    ''' </summary>
    Public Function LoadRules() As dsSmartNoteRules
        Try
            Dim RulesDs As New dsSmartNoteRules
            If File.Exists(PreferenceFolderShared & "SmartRules.XML") = False Then
                RulesDs = CreateSmartRulesXMLFile(PreferenceFolderShared & "SmartRules.XML")
            Else
                RulesDs.ReadXml(PreferenceFolderShared & "SmartRules.XML")
            End If
            Return RulesDs
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub SaveRules(ByVal SmartRules As dsSmartNoteRules)
        Try
            ' Writes the rules with their schema, replacing the file that LoadRules reads.
            SmartRules.WriteXml(PreferenceFolderShared & "SmartRules.XML", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the rules for FileName by one of three paths. An existing file is read. Otherwise a
    ''' defaults folder under the application's startup path is copied beside FileName and read.
    ''' Otherwise one sample rule is built and written. Any exception is logged, and an empty
    ''' dataset is returned.
    ''' </summary>
    Public Function CreateSmartRulesXMLFile(ByVal FileName As String) As dsSmartNoteRules
        Dim RulesDs As New dsSmartNoteRules
        Try

            If File.Exists(FileName) = False Then
                ' Look for the "Defaults" XML file created when we installed and use this.
                Dim DefaultsLocation As String = Application.StartupPath & "\Plugins\Gallanex Impact V4\" & "\SmartNotesRulesDefault"
                If File.Exists(DefaultsLocation & "\SmartRules.XML") Then
                    ' copy the ENTIRE folder
                    If Gallanex.Common.Utilities.Computer.CopyDirectory(DefaultsLocation, Gallanex.Common.Utilities.Computer.JustPath(FileName), False) Then
                        ' Rows.Clear empties the table first, so after ReadXml only the file's
                        ' rows remain.
                        RulesDs.Tables(0).Rows.Clear()
                        RulesDs.ReadXml(FileName)
                    End If
                Else
                    ' create a default one!
                    Dim dt As DataTable = RulesDs.Tables(0)
                    Dim dr As DataRow = dt.NewRow
                    dr("AllowMerge") = True
                    dr("Column2") = "Has OPEN Opportunity"
                    dr("isEnabled") = False
                    dr("Top") = -1
                    dr("Left") = -1
                    dr("Width") = -1
                    dr("Height") = -1
                    dr("SecondsTillFade") = 3
                    dr("Key") = "OPEN Opportunities"
                    ' Each sample rule gets a new GUID, and Expires is set three months after the
                    ' moment the sample is created.
                    dr("GUID") = Guid.NewGuid
                    dr("Value1") = "Default"
                    dr("FilterType") = "VALUE"
                    dr("FilterDateFrom") = 0
                    dr("FilterDateTo") = 0
                    dr("FilterNumeric") = 0
                    dr("FilterString") = ""
                    ' Colors are stored as 32-bit ARGB integers.
                    dr("Color1") = Color.AliceBlue.ToArgb
                    dr("Color2") = Color.LightBlue.ToArgb
                    dr("Category") = "Blue Category"
                    dr("Expires") = DateTime.Now.AddMonths(3)
                    dt.Rows.Add(dr)
                    ' This write omits the schema, unlike SaveRules.
                    RulesDs.WriteXml(FileName, XmlWriteMode.IgnoreSchema)
                End If
            Else
                ' Clear the samples used to Design it.
                RulesDs.Tables(0).Rows.Clear()
                RulesDs.ReadXml(FileName)
            End If

            Return RulesDs

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateSmartRulesXMLFile : " & FileName)
        End Try

        ' Reached only after an exception. Callers get an empty typed dataset, not Nothing.
        Return New dsSmartNoteRules
    End Function

    ''' <summary>
    ''' Take the available users from ACT That are a type of "Calendar" and load them into our SmartNoteService 
    ''' This is used to customize the default properties per user.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String) As dsSmartNoteRules
        ' Reconciles the stored user rows in FileName with HostFramework's available users. Rows
        ' matched by Key or ContactId get their Key rewritten to the ContactId, unmatched users
        ' are appended, and rows whose Column2 matches no user name are removed. The result is
        ' then saved and reloaded. Errors are logged, and an empty dataset is returned.
        Dim UsersDs As New dsSmartNoteRules
        Dim CalSmartNoteFound As Boolean
        Try

            If File.Exists(FileName) = True Then
                UsersDs.ReadXml(FileName)
            End If

            CalSmartNoteFound = False
            ' Add any extra users that are "mark as calendar" in ACT!
            Dim SortOrder As Integer = 1
            For Each ActRow As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                CalSmartNoteFound = False
                For Each row As DataRow In UsersDs.Tables(0).Rows
                    ' A stored row whose Key equals the user's Key or ContactId is rewritten to hold
                    ' that user's ContactId.
                    If row("Key") = ActRow.Key.ToString OrElse row("Key").ToString = ActRow.ContactId.ToString Then
                        ' Setting Key to the ContactId means later runs match this row on that
                        ' value. AcceptChanges keeps the row from showing as modified.
                        row("Key") = ActRow.ContactId
                        row.AcceptChanges()
                        CalSmartNoteFound = True
                        Exit For
                    End If
                Next
                If CalSmartNoteFound = False Then
                    ' Add the user to the table.
                    Dim newrow As DataRow = UsersDs.Tables(0).NewRow
                    newrow("Column2") = ActRow.Name
                    ' Only the user whose name equals the current user's display name starts
                    ' enabled.
                    newrow("isEnabled") = (HostFramework.CurrentUser.DisplayName = ActRow.Name)
                    newrow("Key") = ActRow.ContactId
                    newrow("SortID") = SortOrder
                    UsersDs.Tables(0).Rows.Add(newrow)
                    SortOrder += 1
                End If
            Next

            ' Remove any users that are no longer in the ACT! Calendar.
            Dim ar As New ArrayList
            ' Rows to drop are collected first and removed after the loop. Removing them inside
            ' this index loop would shift the later rows and push the fixed upper bound past the
            ' end.
            For index As Integer = 0 To UsersDs.Tables(0).Rows.Count - 1
                CalSmartNoteFound = False
                Dim row As DataRow = UsersDs.Tables(0).Rows(index)
                For Each ActRow As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    ' This pass matches on the Column2 name, while the first pass matched on Key.
                    If row("Column2") = ActRow.Name Then
                        CalSmartNoteFound = True
                        Exit For
                    End If
                Next
                If CalSmartNoteFound = False Then

                    ar.Add(UsersDs.Tables(0).Rows(index))
                End If
            Next

            For index As Integer = 0 To ar.Count - 1
                UsersDs.Tables(0).Rows.Remove(ar(index))
            Next
            UsersDs.Tables(0).AcceptChanges()

            ' Saved with its schema and then reloaded, so the returned rows are exactly what the
            ' file now holds.
            UsersDs.WriteXml(FileName, XmlWriteMode.WriteSchema)
            UsersDs.Tables(0).Rows.Clear()
            UsersDs.ReadXml(FileName)

            Return UsersDs

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try
        Return New dsSmartNoteRules
    End Function

End Class
