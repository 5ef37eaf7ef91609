' Keeps a task-list program's per-user settings: it resolves a preference folder, an optional
' shared folder and the file paths inside them, and holds a name/value configuration table loaded
' from an XML file. The constructor sets things up in a fixed order. It moves a legacy folder if
' needed, sets the preference folder (which creates it) and the database subfolder, then the
' shared folder and the fixed file paths. Last, it creates the configuration file when missing and
' loads it into oDataSetConfig, keyed on PreferenceName. GetValue and SetValue work on that
' in-memory table, and SetValue rewrites the whole file after each change. Properties such as
' SharedPreferences and xmlFileNameCurrentLayout read through GetValue, so they only work after
' the constructor has loaded the table.
Imports System.Data.SqlClient
Imports Gallanex.Common.Data
Imports System.Environment
Imports System.Xml
Imports System.IO
Imports Gallanex.Common.Utilities


Public Class Preferences_TaskList
    ''' <summary>
    ''' Name of the table that CreateConfigXMlFile creates and that GetValue and SetValue look up; a
    ''' file reloaded without its schema still gets this table name from its row elements.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

    Const PowerNotesTableName As String = "PowerNotes"

    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppTemplateFolder As String
    Private _AppConfigFilename As String

    Private AssemblyInfo As New AssemblyInfo()

    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String

    Private _CurrentDatabaseName As String

    Private _xmlFileNamePowerNotes As String
    Private _xmlFileNameBaseLayout As String
    Private _xmlFileNameBaseLayoutContacts As String
    Private _xmlFileNameBaseLayoutFactory As String
    Private _xmlFileNameActivityID As String = ""

    Private _xmlFileNameLookupRules As String = ""
    Private _xmlFileNameTaskListsRules As String = ""

    Private _xmlFileNamePanelLayoutCalendar As String = ""
    Private _xmlFileNamePanelLayoutCalendarFactory As String = ""
    Private _xmlFileNameToolbarLayout As String = ""

    Private _xmlFileNameTaskPriorities As String = ""
    Private _xmlFileNameTaskTypes As String = ""
    Private _xmlFileNameTaskEvents As String = ""
    Private _xmlFileNameTaskDates As String = ""
    Private _xmlFileNameTaskAvailUsers As String = ""
    Private _xmlFileNameTaskOptions As String = ""

    Private _xmlFileNameCalendarResources As String = ""
    Private _xmlFileNameCalendarPriorities As String = ""
    Private _xmlFileNameCalendarTypes As String = ""
    Private _xmlFileNameCalendarEvents As String = ""
    Private _xmlFileNameCalendarAvailUsers As String = ""
    Private _xmlFileNameCalendarOptions As String = ""
    Private _xmlFileNameCalendarLayout As String = ""

    ''' <summary>
    ''' In-memory copy of the configuration file, filled by the constructor with PreferenceName as
    ''' primary key; every GetValue and SetValue call works against it rather than the file.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    Public Property SharedPreferences() As Boolean
        Get
            ' Only the exact text "TRUE" counts as on; a missing row gives "" and so False, and a
            ' Nothing from a failed GetValue also compares unequal.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' Goes through SetValue, so changing the flag writes the configuration file at once
            ' unless the stored value is already the same.
            SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property PreferenceFolder() As String
        Get
            ' The getter adds a trailing backslash to the stored field, so callers that append
            ' "\name" get a doubled separator, e.g. "C:\P" becomes "C:\P\" and then
            ' "C:\P\\TaskPriorities.xml". Reading it before any value is set throws, because the
            ' field starts as Nothing.
            If Me._PreferenceFolder.EndsWith("\") = False Then Me._PreferenceFolder += "\"
            Return Me._PreferenceFolder
        End Get
        Set(ByVal Value As String)
            Me._PreferenceFolder = Value
            Try
                ' A folder that cannot be created is only logged, so the new value is kept even
                ' when the folder is missing.
                If FolderExists(Me._PreferenceFolder) = False Then System.IO.Directory.CreateDirectory(Me._PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Falls back to the own folder when the constructor got no shared root.
            If String.IsNullOrEmpty(Me._PreferenceFolderShared) Then Return Me.PreferenceFolder
            ' Normalised to a trailing backslash the same way as PreferenceFolder.
            If Me._PreferenceFolderShared.EndsWith("\") = False Then Me._PreferenceFolderShared += "\"
            Return Me._PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            ' Unlike PreferenceFolder, setting this does not create the folder; the constructor
            ' creates it after assigning.
            Me._PreferenceFolderShared = Value
        End Set
    End Property

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal value As String)
            _CurrentDatabaseName = value
            ' The folder is derived from PreferenceFolder, so that must be set first. With "C:\P\"
            ' and "Db1" the folder created is "C:\P\CurrentDatabase\Db1\"; an empty name gives
            ' "C:\P\CurrentDatabase\\".
            If System.IO.Directory.Exists(Me.CurrentDatabaseFolder) = False Then System.IO.Directory.CreateDirectory(Me.CurrentDatabaseFolder)
        End Set
    End Property

    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\"
        End Get
    End Property

    Public ReadOnly Property EntityName() As String
        Get
            Return ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        End Get
    End Property

    Public Property xmlFileNamePowerNotes() As String
        Get
            Return _xmlFileNamePowerNotes
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePowerNotes = Value
        End Set
    End Property

    Public Property xmlFileNameBaseLayout() As String
        Get
            Return _xmlFileNameBaseLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayout = Value
        End Set
    End Property

    Public Property xmlFileNameBaseLayoutContacts() As String
        Get
            Return _xmlFileNameBaseLayoutContacts
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutContacts = Value
        End Set
    End Property

    Public Property xmlFileNameBaseLayoutFactory() As String
        Get
            Return _xmlFileNameBaseLayoutFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutFactory = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a bare file name kept per view mode under the key
    ''' "CurrentGridExLayoutFileName.&lt;mode&gt;". For mode "Tasks", a first read finds no value,
    ''' stores "Tasks.BaseLayout.layout" through SetValue, which writes the file, and returns it.
    ''' </summary>
    Public Property xmlFileNameCurrentLayout(ByVal EntityViewMode As String) As String

        Get
            Dim xmlFileName As String
            xmlFileName = GetValue("CurrentGridExLayoutFileName." & EntityViewMode)

            ' A Nothing from a failed GetValue also equals String.Empty in this comparison, so it
            ' takes the default too.
            If xmlFileName = String.Empty Then
                xmlFileName = EntityViewMode & ".BaseLayout.layout"
                SetValue("CurrentGridExLayoutFileName." & EntityViewMode, xmlFileName)
            End If

            Return xmlFileName
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentGridExLayoutFileName." & EntityViewMode, Value)
        End Set
    End Property

    Public Property xmlFileNameActivityID() As String
        Get
            Return _xmlFileNameActivityID
        End Get
        Set(ByVal Value As String)
            _xmlFileNameActivityID = Value
        End Set
    End Property

    ''' <summary>
    ''' The folder is chosen on every read from the stored SharedPreferences flag, so toggling the
    ''' flag moves this file without rebuilding the object.
    ''' </summary>
    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            If Me.SharedPreferences Then
                Return Me.PreferenceFolderShared & "\ColorRules.xml"
            Else
                Return Me.PreferenceFolder & "\ColorRules.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same per-read choice between the shared and own folder as xmlFileNameColorRules.
    ''' </summary>
    Public ReadOnly Property xmlFileNameTaskTypesEditForm() As String
        Get
            If Me.SharedPreferences Then
                Return Me.PreferenceFolderShared & "\TaskTypesEditForm.xml"
            Else
                Return Me.PreferenceFolder & "\TaskTypesEditForm.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same per-read choice between the shared and own folder as xmlFileNameColorRules.
    ''' </summary>
    Public ReadOnly Property xmlFileNameTaskTypesProjects() As String
        Get
            If Me.SharedPreferences Then
                Return Me.PreferenceFolderShared & "\TaskTypesProjects.xml"
            Else
                Return Me.PreferenceFolder & "\TaskTypesProjects.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Calendar and Task path properties return whatever the constructor stored, which is
    ''' always under the own preference folder; SharedPreferences does not change them, and a later
    ''' change of PreferenceFolder does not update them.
    ''' </summary>
    Public Property xmlFileNameCalendarResources() As String
        Get
            Return _xmlFileNameCalendarResources
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarResources = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarPriorities() As String
        Get
            Return _xmlFileNameCalendarPriorities
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarPriorities = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarLayout() As String
        Get
            Return _xmlFileNameCalendarLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarLayout = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarEvents() As String
        Get
            Return _xmlFileNameCalendarEvents
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarEvents = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarTypes() As String
        Get
            Return _xmlFileNameCalendarTypes
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarTypes = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarAvailUsers() As String
        Get
            Return _xmlFileNameCalendarAvailUsers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarAvailUsers = Value
        End Set
    End Property

    Public Property xmlFileNameCalendarOptions() As String
        Get
            Return _xmlFileNameCalendarOptions
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCalendarOptions = Value
        End Set
    End Property

    Public Property xmlFileNameTaskPriorities() As String
        Get
            Return _xmlFileNameTaskPriorities
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskPriorities = Value
        End Set
    End Property

    Public Property xmlFileNameTaskEvents() As String
        Get
            Return _xmlFileNameTaskEvents
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskEvents = Value
        End Set
    End Property

    Public Property xmlFileNameTaskTypes() As String
        Get
            Return _xmlFileNameTaskTypes
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskTypes = Value
        End Set
    End Property


    Public Property xmlFileNameTaskDates() As String
        Get
            Return _xmlFileNameTaskDates
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskDates = Value
        End Set
    End Property

    Public Property xmlFileNameTaskAvailUsers() As String
        Get
            Return _xmlFileNameTaskAvailUsers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskAvailUsers = Value
        End Set
    End Property

    Public Property xmlFileNameTaskOptions() As String
        Get
            Return _xmlFileNameTaskOptions
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskOptions = Value
        End Set
    End Property

    Public Property xmlFileNameLookupRules() As String
        Get
            Return _xmlFileNameLookupRules
        End Get
        Set(ByVal Value As String)
            _xmlFileNameLookupRules = Value
        End Set
    End Property

    Public Property xmlFileNameTaskListsRules() As String
        Get
            Return _xmlFileNameTaskListsRules
        End Get
        Set(ByVal Value As String)
            _xmlFileNameTaskListsRules = Value
        End Set
    End Property

    Public Property xmlFileNamePanelLayoutCalendarFactory() As String
        Get
            Return _xmlFileNamePanelLayoutCalendarFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayoutCalendarFactory = Value
        End Set
    End Property

    Public Property xmlFileNamePanelLayoutCalendar() As String
        Get
            Return _xmlFileNamePanelLayoutCalendar
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayoutCalendar = Value
        End Set
    End Property

    ''' <summary>
    ''' Built on each call from the view mode and always under the own folder. For mode "Tasks" it
    ''' gives PreferenceFolder &amp; "\PanelLayoutsFactory.Tasks.V5.xml".
    ''' </summary>
    Public ReadOnly Property xmlFileNamePanelLayoutFactory(ByVal EntityViewMode As String) As String
        Get
            Return (PreferenceFolder & "\PanelLayoutsFactory." & EntityViewMode & ".V5.xml")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the factory file. For mode "Tasks" it gives PreferenceFolder &amp;
    ''' "\PanelLayouts.Tasks.V5.xml".
    ''' </summary>
    Public ReadOnly Property xmlFileNamePanelLayout(ByVal EntityViewMode As String) As String
        Get
            Return (PreferenceFolder & "\PanelLayouts." & EntityViewMode & ".V5.xml")
        End Get
    End Property


    Public Property AppLayoutFolder() As String
        Get
            ' With sharing on, the stored "Column Layouts" subfolder is ignored and the shared
            ' root itself is returned. With no shared root that falls back to the own preference
            ' folder, not its "Column Layouts" subfolder.
            If Me.SharedPreferences Then
                Return Me.PreferenceFolderShared
            Else
                Return _AppLayoutFolder
            End If
        End Get
        Set(ByVal Value As String)
            ' Stored even while sharing is on, and returned again once SharedPreferences is
            ' switched off.
            _AppLayoutFolder = Value
        End Set
    End Property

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

    Public Property xmlFileNameToolbarLayout() As String
        Get
            Return _xmlFileNameToolbarLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameToolbarLayout = Value
        End Set
    End Property

    ''' <summary>
    ''' Any exception in setup is caught and logged by the outer handler, so the object can come
    ''' back with only part of its paths set or no configuration loaded.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String, ByVal UniqueFolderName As String)
        Try
            ' One-time migration that runs only when the target folder is missing and a "Task List
            ' Plus" folder exists under the user's Personal folder. The old folder is deleted only
            ' when CopyDirectory returns True.
            If FolderExists(sPreferenceFolder) = False AndAlso FolderExists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Task List Plus\") Then
                System.IO.Directory.CreateDirectory(sPreferenceFolder)
                If CopyDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Task List Plus\", sPreferenceFolder, False) Then System.IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Task List Plus\", True)
            End If
            ' Has to come first because every later path reads PreferenceFolder, whose getter
            ' throws while the field is still Nothing; the setter also creates the folder.
            Me.PreferenceFolder = sPreferenceFolder
            ' These subfolders are recorded here but not created. With the getter's trailing
            ' backslash the result is e.g. "C:\P\\Column Layouts\".
            Me.AppLayoutFolder = Me.PreferenceFolder & "\Column Layouts\"
            Me.AppLookupFolder = Me.PreferenceFolder & "\Lookups\"
            ' No separator is added because the PreferenceFolder getter always returns a
            ' trailing backslash. With "C:\P" this gives
            ' "C:\P\Gallanex.UI.Impact.TaskList.v5.Config.xml".
            Me.AppConfigFilename = Me.PreferenceFolder & "Gallanex.UI.Impact.TaskList.v5.Config.xml"
            ' Placed after PreferenceFolder because the setter builds and creates
            ' CurrentDatabaseFolder from it.
            Me.CurrentDatabaseName = CurrentDatabaseName

            If sPreferenceFolderShared <> String.Empty Then
                ' The shared folder is only assigned when a shared root is given; without one,
                ' the PreferenceFolderShared getter and the paths that use it take the own folder.
                ' Example: root "S:" and unique name "U1" give "S:\Gallanex\TaskList\U1", read
                ' back as "S:\Gallanex\TaskList\U1\".
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\TaskList\" & UniqueFolderName
                ' Created here because the PreferenceFolderShared setter does not create it.
                If FolderExists(Me.PreferenceFolderShared) = False Then System.IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
            End If


            ' These should never have the full path, just filename
            Me.xmlFileNameBaseLayout = "BaseLayout.Layout"
            Me.xmlFileNameBaseLayoutContacts = "BaseLayoutContacts.Layout"
            Me.xmlFileNameBaseLayoutFactory = "BaseLayout.Factory"

            ' Fixed full paths under the own folder, captured once at construction.
            Me.xmlFileNameTaskPriorities = Me.PreferenceFolder & "\TaskPriorities.xml"
            Me.xmlFileNameTaskTypes = Me.PreferenceFolder & "\TaskTypes.xml"
            Me.xmlFileNameTaskEvents = Me.PreferenceFolder & "\TaskEvents.xml"
            Me.xmlFileNameTaskDates = Me.PreferenceFolder & "\TaskDates.xml"
            Me.xmlFileNameTaskAvailUsers = Me.PreferenceFolder & "\TaskAvailUsers.xml"
            Me.xmlFileNameTaskOptions = Me.PreferenceFolder & "\TaskOptions.xml"
            Me.xmlFileNameToolbarLayout = Me.PreferenceFolder & "\ToolbarLayouts.V50.xml"

            Me.xmlFileNameCalendarLayout = Me.PreferenceFolder & "\BaseLayout.xml"
            Me.xmlFileNameCalendarResources = Me.PreferenceFolder & "\CalendarResources.xml"
            Me.xmlFileNameCalendarPriorities = Me.PreferenceFolder & "\CalendarPriorities.xml"
            Me.xmlFileNameCalendarTypes = Me.PreferenceFolder & "\CalendarTypes.xml"
            Me.xmlFileNameCalendarEvents = Me.PreferenceFolder & "\CalendarEvents.xml"
            Me.xmlFileNameCalendarAvailUsers = Me.PreferenceFolder & "\CalendarAvailUsers.xml"
            Me.xmlFileNameCalendarOptions = Me.PreferenceFolder & "\CalendarOptions.xml"

            Me.xmlFileNameActivityID = Me.PreferenceFolder & "\TaskActivityID.xml"
            Me.xmlFileNameLookupRules = Me.PreferenceFolder & "\LookupRules.xml"
            Me.xmlFileNameTaskListsRules = Me.PreferenceFolder & "\TaskListRules.xml"

            Me.xmlFileNamePanelLayoutCalendar = Me.PreferenceFolder & "\PanelLayoutsCalendar.V5.xml"
            Me.xmlFileNamePanelLayoutCalendarFactory = Me.PreferenceFolder & "\PanelLayoutsCalendarFactory.V5.xml"

            Me.xmlFileNamePowerNotes = Me.PreferenceFolder & "\PowerNotes.xml"

            ' Create the configFileName
            If System.IO.File.Exists(Me.AppConfigFilename) = False Then CreateConfigXMlFile()

            ' ds is another reference to oDataSetConfig, so the data read below lands in the
            ' field; clearing ds afterwards releases only the local variable.
            Dim ds As DataSet = Me.oDataSetConfig

            ' Store config values
            Try
                ds.ReadXml(Me.AppConfigFilename)
                ' Find in GetValue and SetValue needs a primary key. SetValue saves without a
                ' schema, and a file read back that way gets an inferred schema with no key, so
                ' the key is set here on every load.
                ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Any failure to read the file or apply the key, such as a malformed file or
                ' duplicate PreferenceName values, discards the file. It is then rebuilt from
                ' defaults, and every stored preference is lost.
                System.IO.File.Delete(Me.AppConfigFilename)
                CreateConfigXMlFile()
                ' Clears whatever tables or columns the failed read left behind, so the second
                ' read starts from an empty dataset.
                ds.Reset()
                ds.ReadXml(Me.AppConfigFilename)
                ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PreferenceName")}
            End Try
            ds = Nothing
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new table holding only the default rows and overwrites AppConfigFilename with it.
    ''' oDataSetConfig is not touched, so the caller has to reload afterwards, as the constructor
    ''' does. Otherwise the next SetValue writes the old in-memory rows over the new file.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim oDataSet As New DataSet
        Dim oColumn As DataColumn

        Dim oDataTable As New DataTable(ConfigTableName)
        ' The auto-increment id is only a row number; lookups use PreferenceName, which is the
        ' key, so a repeated name among the defaults would make Rows.Add throw.
        oColumn = oDataTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        oColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}

        Dim PreferenceRow As DataRow

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "MasterSwitch"
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "MasterSwitch.CompanyDetailViewName"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "MasterSwitch.GroupDetailViewName"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "MasterSwitch.ContactDetailViewName"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "MasterSwitch.OpportunityDetailViewName"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "SharedPreferences"
        ' New files start with sharing on. Paths that honour the flag then use the shared folder,
        ' or the own folder when no shared root was given.
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "ExtendedFields.Switch"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "Project.Deduct.Field"
        PreferenceRow("PreferenceValue") = ""
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "QuickBooks.Switch"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "QuickBooks.Post.Now"
        PreferenceRow("PreferenceValue") = "0"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "QuickBooks.LinkField"
        PreferenceRow("PreferenceValue") = ""
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "FormFloat"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "EditSwitch"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)


        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "EditHyperLinksON"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "TagModeSwitch"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "CurrentLayout"
        PreferenceRow("PreferenceValue") = "BaseLayout.Layout"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "FieldSelectorGroupTogether"
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "CurrentDateRange"
        PreferenceRow("PreferenceValue") = "1"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "CurrentDateRangeStart"
        ' The DateTime from Now goes into a string column and is stored as text, so code reading
        ' CurrentDateRangeStart or CurrentDateRangeEnd gets a string to parse.
        PreferenceRow("PreferenceValue") = Now
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "CurrentDateRangeEnd"
        PreferenceRow("PreferenceValue") = Now
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "Calendar.AlwaysStartupOnTodaysDate"
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "Toolbar.Visible"
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "PrintFitMode"
        PreferenceRow("PreferenceValue") = "1"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "PullContactFields"
        PreferenceRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "DisplayContactFields"
        PreferenceRow("PreferenceValue") = "Prefix"
        oDataTable.Rows.Add(PreferenceRow)

        PreferenceRow = oDataTable.NewRow
        PreferenceRow("PreferenceName") = "DisplayInvitations"
        PreferenceRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(PreferenceRow)


        oDataSet.Tables.Add(oDataTable)
        ' Written with its schema, so the column types and the key travel with the first version
        ' of the file.
        oDataSet.WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)
        ' The table is detached before the dataset is disposed; nothing else keeps it afterwards.
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()
    End Sub

    ''' <summary>
    ''' Looks up the row by the trimmed name, e.g. " FormFloat " finds "FormFloat". Matching follows
    ''' the table's CaseSensitive setting, which is false unless changed. A missing row or a DBNull
    ''' value returns "", while an exception, for example no table loaded or no key, is logged and
    ''' returns Nothing.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String

        Try
            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Return String.Empty
            ElseIf row("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CType(row.Item("PreferenceValue"), String)
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds the row when the trimmed name is new, or updates it when the value differs, and then
    ''' writes the whole dataset. Setting "FormFloat" to "FALSE" when it already holds "FALSE"
    ''' writes nothing. The result is Value on success and Nothing on failure.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try
            Dim NeedtoWrite As Boolean = False

            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If row Is Nothing Then

                Dim newrow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                newrow("PreferenceName") = AttributeName.Trim
                newrow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(newrow)
                NeedtoWrite = True
            Else
                ' A DBNull value always counts as a change, so the value is written even if Value
                ' itself is empty.
                If row("PreferenceValue") Is DBNull.Value OrElse Not row("PreferenceValue") = Value Then
                    row("PreferenceValue") = Value
                    NeedtoWrite = True
                End If
            End If

            If NeedtoWrite = True Then
                Dim i As Integer = 0
                ' Polls FileInUse every 100 ms. After 51 waits, about 5.1 s, the loop gives up and
                ' the write below is attempted anyway.
                Do While FileInUse(Me.AppConfigFilename) = True
                    System.Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit Do
                Loop
                ' Saved without a schema, which is why the constructor sets the primary key again
                ' after each load.
                oDataSetConfig.WriteXml(Me.AppConfigFilename)
            End If

            Return Value
        Catch ex As Exception
            ' Reached for any failure above, including a failed write. It retries the whole
            ' dataset once after 3 s. Nothing is returned whether or not the retry succeeds. With
            ' no config table loaded nothing is written.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then Return Nothing
            System.Threading.Thread.Sleep(3000)
            Try
                oDataSetConfig.WriteXml(Me.AppConfigFilename)
            Catch exc As Exception
                LogError.Write(exc, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function


End Class
