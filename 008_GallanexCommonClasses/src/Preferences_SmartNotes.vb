' Keeps SmartNotes preferences in an XML file under a per-user folder, and reads and writes rule
' files kept in a shared folder. The constructor must run first. It sets the folders, names the
' config file, writes ten defaults when that file is missing or unreadable, and loads it into
' oDataSetConfig keyed on PreferenceName. GetValue and SetValue then work on that in-memory table,
' and SetValue rewrites the whole file on every change. The rule methods load and save
' SmartRules.XML and EmailRules.XML under PreferenceFolderShared, and a shared method merges a
' stored calendar-user list with the host's current users.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Data
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Public Class Preferences_SmartNotes
    ''' <summary>
    ''' Name of the single table written by CreateConfigXMlFile, and the table GetValue and SetValue
    ''' look up.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

#Region " Local Variables "
    Private _AppConfigFilename As String
    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    ''' <summary>
    ''' Placeholder kept only until the constructor assigns the real name through the property.
    ''' </summary>
    Private _CurrentDatabaseName As String = "DATABASENAME"
#End Region

#Region " Properties "

    Public Property SharedPreferences() As Boolean
        Get
            ' GetValue returns an empty string for a missing entry, so a missing or lower-case
            ' value reads as False; only the exact text "TRUE" gives True.
            Return IIf(Me.GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property PreferenceFolder() As String
        Get
            ' The trailing separator is stored back into the field, so callers can append bare
            ' file names: "C:\Prefs" becomes "C:\Prefs\".
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder = _PreferenceFolder & "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            Try
                ' Setting the folder also creates it, so later file writes into it do not fail for
                ' a missing directory.
                If Not Directory.Exists(_PreferenceFolder) Then Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                Throw ex
            End Try
        End Set
    End Property
    Public Property PreferenceFolderShared() As String
        Get
            ' Reading this before a shared folder was given leaves the field unset, so the
            ' rule-file methods depend on the constructor receiving a non-empty shared path.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared = _PreferenceFolderShared & "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Reading CurrentDatabaseFolder here uses PreferenceFolder, so PreferenceFolder must
            ' already be set, as the constructor does first.
            If Not Directory.Exists(Me.CurrentDatabaseFolder) Then Directory.CreateDirectory(Me.CurrentDatabaseFolder)
        End Set
    End Property
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' Example: PreferenceFolder "C:\Prefs\" and database "Sales" give
            ' "C:\Prefs\CurrentDatabase\Sales\". With the two-argument constructor the name is
            ' empty, so this resolves to the CurrentDatabase folder itself.
            Dim sCurrentDatabaseFolder As String = Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\"
            ' The directory is created on every read, not just when the name changes.
            If Not Directory.Exists(sCurrentDatabaseFolder) Then Directory.CreateDirectory(sCurrentDatabaseFolder)
            Return sCurrentDatabaseFolder
        End Get
    End Property

    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            ' Only builds the path from PreferenceFolder; the file is neither checked nor created
            ' here.
            Return Me.PreferenceFolder & "\ColorRules.xml"
        End Get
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

#Region " Private Variables "
    ''' <summary>
    ''' In-memory copy of the config file, filled by the constructor and read and written by
    ''' GetValue and SetValue.
    ''' </summary>
    Dim oDataSetConfig As DataSet = New DataSet
#End Region

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
    End Sub

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            ' Order matters: the folder must be set before the database name and config file name,
            ' because both are built from PreferenceFolder.
            PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName
            ' Built through the PreferenceFolder getter, so the separator before the file name is
            ' always present.
            AppConfigFilename = PreferenceFolder & "Gallanex.UI.SmartNotes.v5.Config.xml"
            If sPreferenceFolderShared <> String.Empty Then
                ' The shared location is always a fixed Gallanex\SmartNotes subfolder of the given
                ' path.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\SmartNotes\"
                If Not Directory.Exists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
            End If

            If Not Directory.Exists(PreferenceFolder) Then Directory.CreateDirectory(PreferenceFolder)
            If Not File.Exists(AppConfigFilename) Then CreateConfigXMlFile()
            With oDataSetConfig
                Try
                    ' Any read failure, such as a damaged file, is handled below by regenerating
                    ' the defaults; user changes in the old file are lost.
                    .ReadXml(AppConfigFilename)
                    ' The key is set after each read because SetValue saves without a schema, so
                    ' later reads infer the table and carry no key. Rows.Find in GetValue and
                    ' SetValue needs this key.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns.Item("PreferenceName")}
                Catch ex As Exception
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    ' Reset drops tables and schema left by the failed read, so the second read
                    ' starts from an empty DataSet.
                    .Reset()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns.Item("PreferenceName")}
                End Try
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region " Configuration File "
    ''' <summary>
    ''' Writes to AppConfigFilename, which must be set first. An existing file is overwritten, and
    ''' oDataSetConfig is not touched, so callers reread the file afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim dataSet As DataSet = New DataSet()
        Dim dt As DataTable
        Dim SeqColumn As DataColumn
        Dim dr As DataRow

        dt = New DataTable(ConfigTableName)

        SeqColumn = dt.Columns.Add("id", Type.GetType("System.Int32"))
        ' AutoIncrement with the default seed and step numbers the ten default rows 0 to 9.
        SeqColumn.AutoIncrement = True

        dt.Columns.Add("PreferenceName", Type.GetType("System.String"))
        dt.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        dt.PrimaryKey = New DataColumn() {dt.Columns.Item("PreferenceName")}

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "MasterSwitch"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "AutoStartSideKick"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "ACTOLDDBMode"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "EntityDataMode"
        dr.Item("PreferenceValue") = "0"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "DefaultFontName"
        dr.Item("PreferenceValue") = "Arial"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "DefaultFontSize"
        dr.Item("PreferenceValue") = "12"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "DefaultFontBold"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "SmartNote.ShowRullUpButton"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "SmartNote.DefaultWidth"
        dr.Item("PreferenceValue") = "200"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("PreferenceName") = "SmartNote.DefaultHeight"
        dr.Item("PreferenceValue") = "175"
        dt.Rows.Add(dr)

        dataSet.Tables.Add(dt)
        ' Saved with its schema so the first read restores column types and the key; SetValue
        ' later saves without it.
        dataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ' The table is detached and the temporary DataSet disposed, since the file is now the only
        ' copy of these defaults.
        dataSet.Tables.Remove(dt)
        dataSet.Dispose()
    End Sub

    Function GetValue(ByVal AttributeName As String) As String
        Try
            ' The name is trimmed before lookup, matching how SetValue stores new names; a missing
            ' config table throws here.
            Dim dRow As DataRow = oDataSetConfig.Tables.Item(ConfigTableName).Rows.Find(AttributeName.Trim)
            ' Missing entries and null values both come back as an empty string, so callers cannot
            ' tell them apart.
            If dRow Is Nothing Then Return String.Empty
            If dRow.Item("PreferenceValue") Is DBNull.Value Then Return String.Empty
            Return dRow.Item("PreferenceValue")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            ' Works as an upsert: an existing row is updated in place, otherwise a new row is
            ' added.
            Dim dRow As DataRow = oDataSetConfig.Tables.Item(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dRow Is Nothing Then
                'Create a new row
                Dim drNew As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                drNew.Item("PreferenceName") = AttributeName.Trim
                drNew.Item("PreferenceValue") = Value
                ' Added to the first table, which is the config table since the config file holds
                ' only that table.
                oDataSetConfig.Tables(0).Rows.Add(drNew)
            Else
                dRow.Item("PreferenceValue") = Value
            End If
            Dim TryCount As Integer = 0
            ' Waits for the file to be free for at most 51 polls of 100 ms, about 5.1 seconds,
            ' then writes anyway.
            While Computer.FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                TryCount += 1
                If TryCount > 50 Then Exit While
            End While
            ' The whole DataSet is rewritten without a schema each time; the in-memory change
            ' remains even if this write and the retry both fail.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' On failure it waits 5 seconds and tries once more. If that retry works, the
            ' function returns Value. If it fails, the original error is rethrown.
            System.Threading.Thread.Sleep(5000)
            Try
                Me.oDataSetConfig.WriteXml(Me.AppConfigFilename)
                Return Value
            Catch
                Throw ex
            End Try
            Return Nothing
        End Try
    End Function
#End Region

#Region " XML Files "
    Public Function LoadRules() As dsSmartNoteRules
        Try
            Dim oSmartNoteRules As New dsSmartNoteRules
            ' A missing rules file is created here, so the first call on a new shared folder also
            ' seeds it.
            If Not File.Exists(PreferenceFolderShared & "SmartRules.XML") Then
                oSmartNoteRules = CreateSmartRulesXMLFile(PreferenceFolderShared & "SmartRules.XML")
            Else
                oSmartNoteRules.ReadXml(PreferenceFolderShared & "SmartRules.XML")
            End If
            Return oSmartNoteRules
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub LoadRulesEmail(ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Try
            Dim sFileName As String = PreferenceFolderShared & "EmailRules.XML"
            If File.Exists(sFileName) Then
                ' Shared read-write access lets the file be opened while another process holds it.
                ' When the file is absent, the schedule is left unchanged.
                Using fs As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                    ScheduleEmailAlerts.LoadAppointments(fs)
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SaveRules(ByVal SmartRules As dsSmartNoteRules)
        Try
            ' Overwrites the shared rules file and includes the schema.
            SmartRules.WriteXml(PreferenceFolderShared & "SmartRules.XML", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SaveRulesEmail(ByVal SmartRules As dsSmartNoteRules)
        Try
            ' Writes the same EmailRules.XML as the schedule overload below, but as a DataSet with
            ' schema, which is a different layout from what the schedule produces.
            SmartRules.WriteXml(PreferenceFolderShared & "EmailRules.XML", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SaveRulesEmail(ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Try
            Dim sFileName As String = PreferenceFolderShared & "EmailRules.XML"
            ' FileMode.Create truncates any existing file before the schedule writes its
            ' appointments.
            Using fs As FileStream = New FileStream(sFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                ScheduleEmailAlerts.SaveAppointments(fs)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function CreateSmartRulesXMLFile(ByVal FileName As String) As dsSmartNoteRules
        Dim SmartRules As New dsSmartNoteRules
        Try
            ' Three cases: an existing file is read; failing that, the default rules folder under
            ' the application path is copied; failing that, one built-in rule is written.
            If Not File.Exists(FileName) Then
                Dim DefaultFolder As String = Application.StartupPath & "\Plugins\\Gallanex Impact V5\\SmartNotesRulesDefault"
                If File.Exists(DefaultFolder & "\SmartRules.XML") Then
                    ' The whole default folder is copied into the target file's directory. The
                    ' file is read back only when the copy reports success; otherwise the empty
                    ' new DataSet is returned.
                    If Gallanex.Common.Utilities.Computer.CopyDirectory(DefaultFolder, Gallanex.Common.Utilities.Computer.JustPath(FileName), False) = True Then
                        ' Clearing before ReadXml keeps rows already in the DataSet from being
                        ' merged with the file's rows.
                        SmartRules.Tables(0).Rows.Clear()
                        SmartRules.ReadXml(FileName)
                    End If
                Else
                    With SmartRules.Tables(0)
                        Dim newRule As DataRow = .NewRow
                        newRule.Item("AllowMerge") = True
                        newRule.Item("Column2") = "Has OPEN Opportunity"
                        newRule.Item("isEnabled") = False
                        newRule.Item("Top") = -1
                        newRule.Item("Left") = -1
                        newRule.Item("Width") = -1
                        newRule.Item("Height") = -1
                        newRule.Item("SecondsTillFade") = 3
                        newRule.Item("Key") = "OPEN Opportunities"
                        newRule.Item("GUID") = Guid.NewGuid
                        newRule.Item("Value1") = "Default"
                        newRule.Item("FilterType") = "VALUE"
                        newRule.Item("FilterDateFrom") = 0
                        newRule.Item("FilterDateTo") = 0
                        newRule.Item("FilterNumeric") = 0
                        newRule.Item("FilterString") = ""
                        newRule.Item("Color1") = System.Drawing.Color.AliceBlue.ToArgb
                        newRule.Item("Color2") = System.Drawing.Color.LightBlue.ToArgb
                        newRule.Item("Category") = "Blue Category"
                        ' The built-in rule expires three months after the moment it is created.
                        newRule.Item("Expires") = Date.Now.AddMonths(3)
                        .Rows.Add(newRule)
                    End With
                    ' Written without a schema, unlike SaveRules, so later reads rely on the typed
                    ' DataSet's own schema.
                    SmartRules.WriteXml(FileName, XmlWriteMode.IgnoreSchema)
                End If
            Else
                SmartRules.Tables(0).Rows.Clear()
                SmartRules.ReadXml(FileName)
            End If
            Return SmartRules
        Catch ex As Exception
            ' Errors are logged rather than thrown, and the caller then gets the empty DataSet
            ' below.
            LogError.Write(ex, "CreateSmartRulesXMLFile : " & FileName)
        End Try
        Return New dsSmartNoteRules
    End Function
#End Region

#Region " Database Files "
    ''' <summary>
    ''' Reconciles the stored user list with the host's available users. Matching stored rows have
    ''' their Key rewritten to the user's ContactId, new users are appended, and rows whose Column2
    ''' matches no current user name are dropped. The result is saved and read back.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String) As dsSmartNoteRules
        Dim CalAvailUsers As New dsSmartNoteRules
        Try
            If File.Exists(FileName) Then
                CalAvailUsers.ReadXml(FileName)
            End If
            Dim UserExists As Boolean = False
            ' Counts only newly added rows, starting at 1. Example: three stored rows plus two new
            ' users give the new rows SortID 1 and 2, regardless of the stored rows' values.
            Dim SortID As Integer = 1
            For Each ActRow As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                UserExists = False
                For Each CalEntry As DataRow In CalAvailUsers.Tables(0).Rows
                    ' A stored row matches when its Key equals the user's Key or ContactId. The Key is then
                    ' replaced with the ContactId and marked unchanged.
                    If CalEntry.Item("Key") = ActRow.Key.ToString OrElse CalEntry.Item("Key").ToString = ActRow.ContactId.ToString Then
                        CalEntry.Item("Key") = ActRow.ContactId
                        ' AcceptChanges keeps the Key rewrite from showing as a pending row
                        ' change.
                        CalEntry.AcceptChanges()
                        UserExists = True
                        Exit For
                    End If
                Next
                If Not UserExists Then
                    Dim NewCalEntry As DataRow = CalAvailUsers.Tables(0).NewRow
                    NewCalEntry.Item("Column2") = ActRow.Name
                    ' Only the user whose name equals the current user's display name starts
                    ' enabled.
                    NewCalEntry.Item("isEnabled") = CBool(HostFramework.CurrentUser.DisplayName = ActRow.Name)
                    NewCalEntry.Item("Key") = ActRow.ContactId
                    NewCalEntry.Item("SortID") = SortID
                    CalAvailUsers.Tables(0).Rows.Add(NewCalEntry)
                    SortID += 1
                End If
            Next
            ' Rows are gathered first and removed after the loop, since removing them while
            ' indexing through Rows would shift later indices and skip rows.
            Dim AddToNoneOwner As New ArrayList
            Dim NoOwner As Boolean
            For idx As Integer = 0 To CalAvailUsers.Tables(0).Rows.Count - 1
                NoOwner = False
                Dim CalAvailUser As DataRow = CalAvailUsers.Tables(0).Rows(idx)
                For Each ActRow As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                    ' This second pass matches by name, while the first pass matched by Key or
                    ' ContactId.
                    If CalAvailUser.Item("Column2") = ActRow.Name Then
                        NoOwner = True
                        Exit For
                    End If
                Next
                If NoOwner = False Then
                    AddToNoneOwner.Add(CalAvailUsers.Tables(0).Rows(idx))
                End If
            Next
            For Each dr As DataRow In AddToNoneOwner
                CalAvailUsers.Tables(0).Rows.Remove(dr)
            Next
            CalAvailUsers.Tables(0).AcceptChanges()
            ' Saved with its schema, and the DataSet is then reloaded from the file so the
            ' returned rows are what was written.
            CalAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)
            CalAvailUsers.Tables(0).Rows.Clear()
            CalAvailUsers.ReadXml(FileName)
            Return CalAvailUsers
        Catch ex As Exception
            ' Errors are logged and an empty DataSet is returned instead of being thrown.
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try
        Return New dsSmartNoteRules
    End Function
#End Region


End Class
