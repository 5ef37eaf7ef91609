' Keeps the task-list preferences: the preference folders, file paths derived from them, and a
' key/value config table held in memory and saved to an XML file. The constructor moves older
' preference folders into place, sets the folders first, fills the path properties from them, then
' loads the config file into oDataSetConfig, rebuilding it with defaults if it is missing or
' unreadable. GetValue and SetValue look rows up by PreferenceName, and each real change rewrites
' the whole file. SharedPreferences, xmlFileNameCurrentLayout and the folder properties that
' depend on them read this table, so they only give stored values once the constructor has loaded
' it.
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Threading
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.Serialization
Imports Act.Shared.Collections
Imports Gallanex.Common.Data

Public Class Preferences_TaskList

#Region "Factory and Preferences/Settings "

    ''' <summary>
    ''' Name of the table built by CreateConfigXMlFile and looked up by GetValue and SetValue; the
    ''' constructor keys Tables(0) instead, which is the same table because the file holds only this
    ''' one.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppTemplateFolder As String
    Private _AppConfigFilename As String
    Private AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' Stored as text in the config table, and only the exact text "TRUE" reads as True, so "true",
    ''' "FALSE" or a missing row all give False. A fresh config file starts with TRUE. The setter
    ''' goes through SetValue, so a change is saved to disk at once.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
        End Set
    End Property

    ''' <summary>
    ''' Must be set before it is read, since the getter calls EndsWith on the field. The getter also
    ''' rewrites the field to end in a backslash, so "C:\Prefs" becomes "C:\Prefs\" for every later
    ''' use. The setter tries to create the folder, and a failure is logged rather than thrown.
    ''' </summary>
    Public Property PreferenceFolder() As String
        Get
            If Not _PreferenceFolder.EndsWith("\"c) Then _PreferenceFolder &= "\"c
            Return (_PreferenceFolder)
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            Try
                If Not (Computer.FolderExists(_PreferenceFolder)) Then Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Falls back to PreferenceFolder when unset or empty, so code that picks between the two gets
    ''' the private folder when there is no shared one. Unlike PreferenceFolder, the setter does not
    ''' create the folder; the constructor does that.
    ''' </summary>
    Public Property PreferenceFolderShared() As String
        Get
            If String.IsNullOrEmpty(_PreferenceFolderShared) Then Return PreferenceFolder
            If Not _PreferenceFolderShared.EndsWith("\"c) Then _PreferenceFolderShared &= "\"c
            Return (_PreferenceFolderShared)
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String

    ''' <summary>
    ''' The setter creates CurrentDatabaseFolder, which is built from PreferenceFolder, so
    ''' PreferenceFolder has to be set before this property. The constructor keeps that order.
    ''' </summary>
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal value As String)
            _CurrentDatabaseName = value

            If Not IO.Directory.Exists(CurrentDatabaseFolder) Then
                Directory.CreateDirectory(CurrentDatabaseFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' With PreferenceFolder "C:\Prefs\" and database "Sales" this gives
    ''' "C:\Prefs\CurrentDatabase\Sales\". It is built again on every read, so it follows later
    ''' changes to either part.
    ''' </summary>
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
        End Get
    End Property

    Public ReadOnly Property EntityName() As String
        Get
            Return ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        End Get
    End Property

#Region " Preference/Field Layout Files "
    Public Property xmlFileNamePowerNotes() As String
        Get
            Return _xmlFileNamePowerNotes
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePowerNotes = Value
        End Set
    End Property
    Private _xmlFileNamePowerNotes As String

#Region " Base BusinessLayer  Layout "

    ''' <summary>
    ''' These three hold bare file names set by the constructor, not full paths like most
    ''' xmlFileName properties.
    ''' </summary>
    Public Property xmlFileNameBaseLayout() As String
        Get
            Return _xmlFileNameBaseLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayout = Value
        End Set
    End Property
    Private _xmlFileNameBaseLayout As String

    Public Property xmlFileNameBaseLayoutContacts() As String
        Get
            Return _xmlFileNameBaseLayoutContacts
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutContacts = Value
        End Set
    End Property
    Private _xmlFileNameBaseLayoutContacts As String

    Public Property xmlFileNameBaseLayoutFactory() As String
        Get
            Return _xmlFileNameBaseLayoutFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutFactory = Value
        End Set
    End Property
    Private _xmlFileNameBaseLayoutFactory As String
#End Region

#Region " CurrentGridExLayoutFileName xmlFileNameCurrentLayout "
    ''' <summary>
    ''' Default indexed property, stored under the key "CurrentGridExLayoutFileName." plus the mode.
    ''' When nothing is stored for mode "Tasks", the getter returns "Tasks.BaseLayout.layout" and
    ''' saves it, so reading can write the config file. If GetValue fails it returns Nothing, which
    ''' VB also treats as equal to String.Empty, so the default is used then as well.
    ''' </summary>
    Default Public Property xmlFileNameCurrentLayout(ByVal EntityViewMode As String) As String
        Get
            Dim t As String = GetValue("CurrentGridExLayoutFileName." & EntityViewMode)
            If t = String.Empty Then
                t = EntityViewMode & ".BaseLayout.layout"
                SetValue("CurrentGridExLayoutFileName." & EntityViewMode, t)
            End If
            Return t
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentGridExLayoutFileName." & EntityViewMode, Value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Built from PreferenceFolder on every read and never stored. With mode "Tasks" the name ends
    ''' in "PanelLayoutsFactory.Tasks.V7.xml".
    ''' </summary>
    Public ReadOnly Property xmlFileNamePanelLayoutFactory(ByVal EntityViewMode As String) As String
        Get
            Return PreferenceFolder & "\PanelLayoutsFactory." & EntityViewMode & ".V7.xml"
        End Get
    End Property
    Public ReadOnly Property xmlFileNamePanelLayout(ByVal EntityViewMode As String) As String
        Get
            Return PreferenceFolder & "\PanelLayouts." & EntityViewMode & ".V7.xml"
        End Get
    End Property
#End Region

#Region " Layout Folders AppLayoutFolder AppLookupFolder "
    ''' <summary>
    ''' While SharedPreferences is TRUE, the getter returns the shared folder and ignores the stored
    ''' value, so the setter only matters when sharing is off. Because that test reads the config
    ''' table, the result can change as soon as the SharedPreferences row changes.
    ''' </summary>
    Public Property AppLayoutFolder() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared
            End If
            Return _AppLayoutFolder
        End Get
        Set(ByVal Value As String)
            _AppLayoutFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' Not switched by SharedPreferences, unlike AppLayoutFolder.
    ''' </summary>
    Public Property AppLookupFolder() As String
        Get
            Return _AppLookupFolder
        End Get
        Set(ByVal Value As String)
            _AppLookupFolder = Value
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

#Region " ColorRules "
    ''' <summary>
    ''' The folder is chosen again on every read from the SharedPreferences row. When no shared
    ''' folder was given, PreferenceFolderShared falls back to PreferenceFolder, so both branches
    ''' give the same path.
    ''' </summary>
    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & "\ColorRules.xml"
            Else
                Return PreferenceFolder & "\ColorRules.xml"
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Picks the shared or private folder on each read, the same way as ColorRules.
    ''' </summary>
    Public ReadOnly Property xmlFileNameTaskTypesEditForm() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & "\TaskTypesEditForm.xml"
            Else
                Return PreferenceFolder & "\TaskTypesEditForm.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Picks the shared or private folder on each read, the same way as ColorRules.
    ''' </summary>
    Public ReadOnly Property xmlFileNameTaskTypesProjects() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & "\TaskTypesProjects.xml"
            Else
                Return PreferenceFolder & "\TaskTypesProjects.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This and the calendar and task path properties below are plain stored strings that start as
    ''' "". The constructor fills them from PreferenceFolder. They do not follow SharedPreferences
    ''' and do not change if PreferenceFolder is changed later.
    ''' </summary>
    Public Property xmlFileNameCalendarResources() As String
        Get
            Return _xmlFileNameCalendarResources
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarResources = Value
        End Set
    End Property
    Private _xmlFileNameCalendarResources As String = ""


    Public Property xmlFileNameCalendarPriorities() As String
        Get
            Return _xmlFileNameCalendarPriorities
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarPriorities = Value
        End Set
    End Property
    Private _xmlFileNameCalendarPriorities As String = ""

    Public Property xmlFileNameCalendarLayout() As String
        Get
            Return _xmlFileNameCalendarLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarLayout = Value
        End Set
    End Property
    Private _xmlFileNameCalendarLayout As String = ""

    Public Property xmlFileNameCalendarEvents() As String
        Get
            Return _xmlFileNameCalendarEvents
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarEvents = Value
        End Set
    End Property
    Private _xmlFileNameCalendarEvents As String = ""

    Public Property xmlFileNameCalendarTypes() As String
        Get
            Return _xmlFileNameCalendarTypes
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarTypes = Value
        End Set
    End Property
    Private _xmlFileNameCalendarTypes As String = ""

    Public Property xmlFileNameCalendarAvailUsers() As String
        Get
            Return _xmlFileNameCalendarAvailUsers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarAvailUsers = Value
        End Set
    End Property
    Private _xmlFileNameCalendarAvailUsers As String = ""


    Public Property xmlFileNameCalendarOptions() As String
        Get
            Return _xmlFileNameCalendarOptions
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarOptions = Value
        End Set
    End Property
    Private _xmlFileNameCalendarOptions As String = ""

    ''' <summary>
    ''' The task file paths are filled by the constructor from PreferenceFolder and are not switched
    ''' by SharedPreferences.
    ''' </summary>
    Public Property xmlFileNameTaskPriorities() As String
        Get
            Return _xmlFileNameTaskPriorities
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskPriorities = Value
        End Set
    End Property
    Private _xmlFileNameTaskPriorities As String = ""

    Public Property xmlFileNameTaskEvents() As String
        Get
            Return _xmlFileNameTaskEvents
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskEvents = Value
        End Set
    End Property
    Private _xmlFileNameTaskEvents As String = ""

    Public Property xmlFileNameTaskTypes() As String
        Get
            Return _xmlFileNameTaskTypes
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskTypes = Value
        End Set
    End Property
    Private _xmlFileNameTaskTypes As String = ""

    Public Property xmlFileNameTaskDates() As String
        Get
            Return _xmlFileNameTaskDates
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskDates = Value
        End Set
    End Property
    Private _xmlFileNameTaskDates As String = ""

    Public Property xmlFileNameTaskAvailUsers() As String
        Get
            Return _xmlFileNameTaskAvailUsers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskAvailUsers = Value
        End Set
    End Property
    Private _xmlFileNameTaskAvailUsers As String = ""

    Public Property xmlFileNameTaskOptions() As String
        Get
            Return _xmlFileNameTaskOptions
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskOptions = Value
        End Set
    End Property
    Private _xmlFileNameTaskOptions As String = ""


    ''' <summary>
    ''' These auto-properties follow the same pattern: "" until the constructor sets them from
    ''' PreferenceFolder.
    ''' </summary>
    Public Property xmlFileNameActivityID() As String = ""

    Public Property xmlFileNameLookupRules() As String = ""

    Public Property xmlFileNameTaskListsRules() As String = ""

    Public Property xmlFileNamePanelLayoutCalendar() As String = ""

    Public Property xmlFileNamePanelLayoutCalendarFactory() As String = ""

    Public Property xmlFileNameToolbarLayout() As String = ""
#End Region


#Region " ?, ConfigDataSet, SetValue, GetValue, New "

    ''' <summary>
    ''' In-memory copy of the config file, loaded by the constructor. GetValue and SetValue depend
    ''' on its ConfigTableName table existing and being keyed on PreferenceName.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    ''' <summary>
    ''' The order of steps matters: migration, then the folders, then the path properties, then
    ''' loading the config file, which needs AppConfigFilename. Any exception is logged, and
    ''' construction still finishes with whatever was set up by then.
    ''' </summary>
    Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String, _
            ByVal UniqueFolderName As String)
        Try

            ' Runs the upgrades only when the support folder is missing under GetPreferencePath(),
            ' and runs them in order, V6 to V7 first and then to V12.
            If (Not Directory.Exists(GetPreferencePath() & GallanexSupportFolder)) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Moves a legacy "Task List Plus" folder only when the new preference folder does not
            ' exist yet. The source is deleted only when CopyDirectory reports success, so a
            ' failed copy leaves the old folder in place.
            If Not Computer.FolderExists(sPreferenceFolder) AndAlso Computer.FolderExists(GetPreferencePath() & "\Task List Plus\") Then
                Directory.CreateDirectory(sPreferenceFolder)
                If Computer.CopyDirectory(GetPreferencePath() & "\Task List Plus\", sPreferenceFolder, False) Then Directory.Delete(GetPreferencePath() & "\Task List Plus\", True)
            End If
            ' Set first because every path below is built from it. Its getter adds the trailing
            ' backslash, which is why AppConfigFilename can be joined without one: "C:\Prefs"
            ' gives "C:\Prefs\Gallanex.UI.Impact.TaskList.v12.Config.xml".
            PreferenceFolder = sPreferenceFolder
            AppLayoutFolder = PreferenceFolder & "\Column Layouts\"
            AppLookupFolder = PreferenceFolder & "\Lookups\"
            AppConfigFilename = PreferenceFolder & "Gallanex.UI.Impact.TaskList.v12.Config.xml"
            ' Me. is needed here because the parameter has the same name as the property.
            Me.CurrentDatabaseName = CurrentDatabaseName
            ' Left unset when no shared folder is given. With "S:\Team" and UniqueFolderName
            ' "DB1" it becomes "S:\Team\Gallanex\TaskList\DB1", and the getter adds the final
            ' backslash.
            If sPreferenceFolderShared <> String.Empty Then
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\TaskList\" & UniqueFolderName
                ' The getter adds a trailing backslash before this existence check.
                If (Not Computer.FolderExists(PreferenceFolderShared)) Then
                    Directory.CreateDirectory(PreferenceFolderShared)
                End If
            End If

            ' Bare names, not paths.
            xmlFileNameBaseLayout = "BaseLayout.Layout"
            xmlFileNameBaseLayoutContacts = "BaseLayoutContacts.Layout"
            xmlFileNameBaseLayoutFactory = "BaseLayout.Factory"
            xmlFileNameTaskPriorities = PreferenceFolder & "\TaskPriorities.xml"
            xmlFileNameTaskTypes = PreferenceFolder & "\TaskTypes.xml"
            xmlFileNameTaskEvents = PreferenceFolder & "\TaskEvents.xml"
            xmlFileNameTaskDates = PreferenceFolder & "\TaskDates.xml"
            xmlFileNameTaskAvailUsers = PreferenceFolder & "\TaskAvailUsers.xml"
            xmlFileNameTaskOptions = PreferenceFolder & "\TaskOptions.xml"
            xmlFileNameToolbarLayout = PreferenceFolder & "\ToolbarLayouts.V70.xml"

            xmlFileNameCalendarLayout = PreferenceFolder & "\BaseLayout.xml"
            xmlFileNameCalendarResources = PreferenceFolder & "\CalendarResources.xml"
            xmlFileNameCalendarPriorities = PreferenceFolder & "\CalendarPriorities.xml"
            xmlFileNameCalendarTypes = PreferenceFolder & "\CalendarTypes.xml"
            xmlFileNameCalendarEvents = PreferenceFolder & "\CalendarEvents.xml"
            xmlFileNameCalendarAvailUsers = PreferenceFolder & "\CalendarAvailUsers.xml"
            xmlFileNameCalendarOptions = PreferenceFolder & "\CalendarOptions.xml"

            xmlFileNameActivityID = PreferenceFolder & "\TaskActivityID.xml"

            xmlFileNameLookupRules = PreferenceFolder & "\LookupRules.xml"
            xmlFileNameTaskListsRules = PreferenceFolder & "\TaskListRules.xml"

            xmlFileNamePanelLayoutCalendar = PreferenceFolder & "\PanelLayoutsCalendar.V7.xml"
            xmlFileNamePanelLayoutCalendarFactory = PreferenceFolder & "\PanelLayoutsCalendarFactory.V7.xml"

            xmlFileNamePowerNotes = PreferenceFolder & "\PowerNotes.xml"

            ' Writes a default config file on first run, so the read below has something to load.
            If Not (File.Exists(AppConfigFilename)) Then CreateConfigXMlFile()

            ' Rows.Find needs a primary key. SetValue saves without a schema, so the key is set
            ' again here after every load instead of coming from the file. If the read fails, the
            ' file is deleted and rebuilt, and every stored preference is replaced by the
            ' defaults. If even that fails, the outer handler logs it and the dataset may be left
            ' empty.
            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    .Reset()
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With

        Catch ex As Exception
            ' Logged only, so the caller gets an object that may be partly set up. GetValue then
            ' returns Nothing rather than throwing.
            Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a fresh default table, with its schema, to AppConfigFilename, overwriting any file
    ''' already there. It does not load the table into oDataSetConfig, which the constructor does
    ''' after calling it. AppConfigFilename has to be set first.
    ''' </summary>
    Sub CreateConfigXMlFile()

        Dim ds As New DataSet
        Dim dt As New DataTable(ConfigTableName)

        With dt

            ' id numbers the rows. PreferenceName is the primary key, so adding a second row with
            ' the same name throws a ConstraintException.
            With .Columns.Add("id", Type.GetType("System.Int32"))
                .AutoIncrement = True
            End With

            .Columns.Add("PreferenceName", Type.GetType("System.String"))
            .Columns.Add("PreferenceValue", Type.GetType("System.String"))

            Dim pk(0) As DataColumn
            pk(0) = .Columns("PreferenceName")
            .PrimaryKey = pk

            Dim row As DataRow

            row = .NewRow()
            row("PreferenceName") = "MasterSwitch"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "MasterSwitch.CompanyDetailViewName"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "MasterSwitch.GroupDetailViewName"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "MasterSwitch.ContactDetailViewName"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "MasterSwitch.OpportunityDetailViewName"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "SharedPreferences"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "ExtendedFields.Switch"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "Project.Deduct.Field"
            row("PreferenceValue") = ""
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "QuickBooks.Switch"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "QuickBooks.Post.Now"
            row("PreferenceValue") = "0"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "QuickBooks.LinkField"
            row("PreferenceValue") = ""
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "FormFloat"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "EditSwitch"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "EditHyperLinksON"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "TagModeSwitch"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "CurrentLayout"
            row("PreferenceValue") = "BaseLayout.Layout"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "FieldSelectorGroupTogether"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "CurrentDateRange"
            row("PreferenceValue") = "1"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "CurrentDateRangeStart"
            ' The current date and time are put into a string column, so the stored default is
            ' their text form when the file is first created.
            row("PreferenceValue") = Now()
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "CurrentDateRangeEnd"
            row("PreferenceValue") = Now()
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "Calendar.AlwaysStartupOnTodaysDate"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "Toolbar.Visible"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "PrintFitMode"
            row("PreferenceValue") = "1"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "PullContactFields"
            row("PreferenceValue") = "TRUE"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "DisplayContactFields"
            row("PreferenceValue") = "Prefix"
            .Rows.Add(row)

            row = .NewRow()
            row("PreferenceName") = "DisplayInvitations"
            row("PreferenceValue") = "FALSE"
            .Rows.Add(row)

        End With

        ' WriteSchema stores the column types and key with the data. The table is removed from ds
        ' before ds is disposed.
        With ds
            .Tables.Add(dt)
            .WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
            .Tables.Remove(dt)
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' The name is trimmed, so " EditSwitch " finds "EditSwitch". A missing row or a DBNull value
    ''' gives String.Empty. Any exception, such as no config table being loaded, is logged and gives
    ''' Nothing.
    ''' </summary>
    <DebuggerStepThrough()> _
    Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Return String.Empty
            ElseIf row("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CStr(row("PreferenceValue"))
        Catch ex As Exception
            Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a row when the trimmed name is new, and otherwise replaces the value only when it
    ''' differs. The file is rewritten only when something changed, so setting the same value again
    ''' does no disk work. Returns Value on success.
    ''' </summary>
    <DebuggerStepThrough()> _
    Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim bWrite As Boolean = False
            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Dim newrow As DataRow
                newrow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                newrow("PreferenceName") = AttributeName.Trim
                newrow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(newrow)
                bWrite = True
            Else
                ' The DBNull test comes first so that OrElse skips the string comparison for a
                ' null cell.
                If row("PreferenceValue") Is DBNull.Value OrElse Not row("PreferenceValue") = Value Then
                    row("PreferenceValue") = Value
                    bWrite = True
                End If
            End If
            If bWrite Then
                ' Polls every 100 ms until the file is free, giving up after 51 waits (about 5.1
                ' seconds) and writing anyway.
                Dim iCounter As Int32 = 0
                Do While Computer.FileInUse(AppConfigFilename)
                    Thread.Sleep(100)
                    iCounter += 1
                    If iCounter > 50 Then
                        Exit Do
                    End If
                Loop
                ' Writes the whole dataset, without a schema. On the next load the columns are
                ' inferred from the data, which is why the constructor sets the key itself.
                oDataSetConfig.WriteXml(AppConfigFilename)
            End If
            Return Value
        Catch ex As Exception
            ' One retry after a second. Nothing is returned on this path even when the retry
            ' write works, and the new value stays in memory whether or not it reached disk. With no
            ' config table loaded nothing is written.
            Write(ex, "PreferencesDataSet:SetValue")
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then Return Nothing
            Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

#End Region

End Class
