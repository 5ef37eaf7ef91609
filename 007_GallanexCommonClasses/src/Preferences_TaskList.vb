''' <summary>
''' Keeps the task list's settings: a name/value table loaded from an XML config file into
''' oDataSetConfig, plus the paths of many other XML and layout files under a per-user preference
''' folder and an optional shared folder. The constructor must run its steps in order. It moves an
''' old My Documents folder in if needed, then sets PreferenceFolder, which creates the folder. It
''' then derives the other folders and file paths from it, and finally creates the config file when
''' absent and loads it with PreferenceName as primary key. GetValue and SetValue look rows up by
''' that key, SetValue rewrites the whole file on every change, and properties such as
''' SharedPreferences and the default indexed layout property read and write through them. With
''' SharedPreferences on, a few paths come from the shared folder instead of the user's own.
''' </summary>
Public Class Preferences_TaskList

    ''' <summary>
    ''' Name of the table built by CreateConfigXMlFile and looked up by GetValue and SetValue; it is
    ''' also the table name written to and read back from the config file.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"

    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppTemplateFolder As String
    Private _AppConfigFilename As String
    Private AssemblyInfo As New AssemblyInfo
    Private _PreferenceFolder As String
    ''' <summary>
    ''' Stays Nothing when the constructor is given no shared folder; PreferenceFolderShared then
    ''' falls back to PreferenceFolder.
    ''' </summary>
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String
    Private _xmlFileNamePowerNotes As String
    Private _xmlFileNameBaseLayout As String
    Private _xmlFileNameBaseLayoutContacts As String
    Private _xmlFileNameBaseLayoutFactory As String
    ''' <summary>
    ''' The path fields from here down are filled in by the constructor from PreferenceFolder and
    ''' are not recomputed if that folder changes later.
    ''' </summary>
    Private _xmlFileNameActivityID As String = ""
    Private _xmlFileNameLookupRules As String = ""
    Private _xmlFileNameTaskListsRules As String = ""
    Private _xmlFileNamePanelLayoutCalendar As String = ""
    Private _xmlFileNamePanelLayoutCalendarFactory As String = ""
    Private _xmlFileNameToolbarLayout As String = ""
    Private _xmlFileNameToolbarLayoutFactory As String = ""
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


    Public Property SharedPreferences() As Boolean
        Get
            ' True only for the exact text "TRUE", case included. A missing row, a DBNull value or
            ' a failed lookup all give False: GetValue returns Nothing on failure, and VB's =
            ' compares that as empty. Each read goes to the loaded config table, so it only
            ' reflects the file after the constructor has loaded it.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            ' Stored as text so it matches the exact "TRUE" check in the getter; SetValue also
            ' writes the whole config file back to disk.
            SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
        End Set
    End Property
    Public Property PreferenceFolder() As String
        Get
            ' The backslash is appended to the field itself, so later reads return the same text;
            ' reading before the folder is set throws, because EndsWith is called on Nothing.
            If Not _PreferenceFolder.EndsWith("\") Then
                _PreferenceFolder &= "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value
            Try
                ' A failure to create the folder is logged and swallowed, so the setter completes
                ' with the value stored even when the folder does not exist.
                If Not Utilities.Computer.FolderExists(_PreferenceFolder) Then
                    System.IO.Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
    Public Property PreferenceFolderShared() As String
        Get
            ' With no shared folder given, callers get the user's own folder, so the shared-aware
            ' properties still return a usable path.
            If String.IsNullOrEmpty(_PreferenceFolderShared) Then Return PreferenceFolder
            If Not _PreferenceFolderShared.EndsWith("\") Then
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
        Set(ByVal value As String)
            _CurrentDatabaseName = value
            ' CurrentDatabaseFolder is built from PreferenceFolder, so PreferenceFolder must be
            ' set first; there is no Try here, so a failure to create the folder reaches the
            ' caller.
            If Not IO.Directory.Exists(CurrentDatabaseFolder) Then
                IO.Directory.CreateDirectory(CurrentDatabaseFolder)
            End If
        End Set
    End Property
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' For example, PreferenceFolder "C:\Prefs\" and database name "Sales" give
            ' "C:\Prefs\CurrentDatabase\Sales\"; the result always ends with a backslash.
            Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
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
        Set(ByVal value As String)
            _xmlFileNamePowerNotes = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayout() As String
        Get
            Return _xmlFileNameBaseLayout
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayout = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutContacts() As String
        Get
            Return _xmlFileNameBaseLayoutContacts
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutContacts = value
        End Set
    End Property
    Public Property xmlFileNameBaseLayoutFactory() As String
        Get
            Return _xmlFileNameBaseLayoutFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutFactory = value
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property keyed by view mode: each mode keeps its own config row, named
    ''' "CurrentGridExLayoutFileName." followed by the mode.
    ''' </summary>
    Default Public Property xmlFileNameCurrentLayout(ByVal EntityViewMode As String) As String
        Get
            Dim Filename As String = GetValue("CurrentGridExLayoutFileName." & EntityViewMode)
            ' A missing row, an empty value or a failed lookup all land here; for mode "Tasks" the
            ' default "Tasks.BaseLayout.layout" is saved, so the first read of a mode also writes
            ' the config file.
            If Filename = String.Empty Then
                Filename = EntityViewMode & ".BaseLayout.layout"
                SetValue("CurrentGridExLayoutFileName." & EntityViewMode, Filename)
            End If
            Return Filename
        End Get
        Set(ByVal value As String)
            SetValue("CurrentGridExLayoutFileName." & EntityViewMode, value)
        End Set
    End Property
    Public Property xmlFileNameActivityID() As String
        Get
            Return _xmlFileNameActivityID
        End Get
        Set(ByVal value As String)
            _xmlFileNameActivityID = value
        End Set
    End Property
    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            ' With SharedPreferences on, the shared folder is read here, or the own folder when
            ' none was given. The same holds for the two properties below.
            If SharedPreferences Then
                Return PreferenceFolderShared & "\ColorRules.xml"
            Else
                Return PreferenceFolder & "\ColorRules.xml"
            End If
        End Get
    End Property
    Public ReadOnly Property xmlFileNameTaskTypesEditForm() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & "\TaskTypesEditForm.xml"
            Else
                Return PreferenceFolder & "\TaskTypesEditForm.xml"
            End If
        End Get
    End Property
    Public ReadOnly Property xmlFileNameTaskTypesProjects() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & "\TaskTypesProjects.xml"
            Else
                Return PreferenceFolder & "\TaskTypesProjects.xml"
            End If
        End Get
    End Property
    Public Property xmlFileNameCalendarResources() As String
        Get
            Return _xmlFileNameCalendarResources
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarResources = value
        End Set
    End Property
    Public Property xmlFileNameCalendarPriorities() As String
        Get
            Return _xmlFileNameCalendarPriorities
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarPriorities = value
        End Set
    End Property
    Public Property xmlFileNameCalendarLayout() As String
        Get
            Return _xmlFileNameCalendarLayout
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarLayout = value
        End Set
    End Property
    Public Property xmlFileNameCalendarEvents() As String
        Get
            Return _xmlFileNameCalendarEvents
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarEvents = value
        End Set
    End Property
    Public Property xmlFileNameCalendarTypes() As String
        Get
            Return _xmlFileNameCalendarTypes
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarTypes = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the three shared-aware properties above, this path belongs to the current database
    ''' folder and ignores SharedPreferences.
    ''' </summary>
    Public ReadOnly Property xmlFileNameCalendarTypesProjects() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarTypesProjects.xml"
        End Get
    End Property
    Public ReadOnly Property xmlFileNameCalendarTypesEditForm() As String
        Get
            Dim Folder As String = CurrentDatabaseFolder
            ' CurrentDatabaseFolder always ends with a backslash, so the Else branch is the one
            ' taken and the name is joined with a single separator.
            If Not Folder.EndsWith("\") Then
                Return Folder & "\CalendarTypesEditForm.xml"
            Else
                Return Folder & "CalendarTypesEditForm.xml"
            End If
        End Get
    End Property
    Public Property xmlFileNameCalendarAvailUsers() As String
        Get
            Return _xmlFileNameCalendarAvailUsers
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarAvailUsers = value
        End Set
    End Property
    Public Property xmlFileNameCalendarOptions() As String
        Get
            Return _xmlFileNameCalendarOptions
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalendarOptions = value
        End Set
    End Property
    Public Property xmlFileNameTaskPriorities() As String
        Get
            Return _xmlFileNameTaskPriorities
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskPriorities = value
        End Set
    End Property
    Public Property xmlFileNameTaskEvents() As String
        Get
            Return _xmlFileNameTaskEvents
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskEvents = value
        End Set
    End Property
    Public Property xmlFileNameTaskTypes() As String
        Get
            Return _xmlFileNameTaskTypes
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskTypes = value
        End Set
    End Property
    Public Property xmlFileNameTaskDates() As String
        Get
            Return _xmlFileNameTaskDates
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskDates = value
        End Set
    End Property
    Public Property xmlFileNameTaskAvailUsers() As String
        Get
            Return _xmlFileNameTaskAvailUsers
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskAvailUsers = value
        End Set
    End Property
    Public Property xmlFileNameTaskOptions() As String
        Get
            Return _xmlFileNameTaskOptions
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskOptions = value
        End Set
    End Property
    Public Property xmlFileNameLookupRules() As String
        Get
            Return _xmlFileNameLookupRules
        End Get
        Set(ByVal value As String)
            _xmlFileNameLookupRules = value
        End Set
    End Property
    Public Property xmlFileNameTaskListsRules() As String
        Get
            Return _xmlFileNameTaskListsRules
        End Get
        Set(ByVal value As String)
            _xmlFileNameTaskListsRules = value
        End Set
    End Property
    Public Property xmlFileNamePanelLayoutCalendarFactory() As String
        Get
            Return _xmlFileNamePanelLayoutCalendarFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNamePanelLayoutCalendarFactory = value
        End Set
    End Property
    Public Property xmlFileNamePanelLayoutCalendar() As String
        Get
            Return _xmlFileNamePanelLayoutCalendar
        End Get
        Set(ByVal value As String)
            _xmlFileNamePanelLayoutCalendar = value
        End Set
    End Property
    Public ReadOnly Property xmlFileNamePanelLayoutFactory(ByVal EntityViewMode As String) As String
        Get
            ' For view mode "Tasks" this gives PreferenceFolder followed by
            ' "\PanelLayoutsFactory.Tasks.V4.xml"; these per-mode paths use the user's own folder
            ' whatever SharedPreferences says.
            Return PreferenceFolder & "\PanelLayoutsFactory." & EntityViewMode & ".V4.xml"
        End Get
    End Property
    Public ReadOnly Property xmlFileNamePanelLayout(ByVal EntityViewMode As String) As String
        Get
            Return PreferenceFolder & "\PanelLayouts." & EntityViewMode & ".V4.xml"
        End Get
    End Property
    Public Property AppLayoutFolder() As String
        Get
            ' With SharedPreferences on, the stored value is ignored and the shared folder (or the
            ' own folder when none was given) is returned, so a value set here only shows once
            ' sharing is off.
            If SharedPreferences Then
                Return PreferenceFolderShared
            Else
                Return _AppLayoutFolder
            End If
        End Get
        Set(ByVal value As String)
            _AppLayoutFolder = value
        End Set
    End Property
    Public Property AppLookupFolder() As String
        Get
            Return _AppLookupFolder
        End Get
        Set(ByVal value As String)
            _AppLookupFolder = value
        End Set
    End Property
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property
    Public Property xmlFileNameToolbarLayoutFactory() As String
        Get
            Return _xmlFileNameToolbarLayoutFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameToolbarLayoutFactory = value
        End Set
    End Property
    Public Property xmlFileNameToolbarLayout() As String
        Get
            Return _xmlFileNameToolbarLayout
        End Get
        Set(ByVal value As String)
            _xmlFileNameToolbarLayout = value
        End Set
    End Property

    ''' <summary>
    ''' The steps must keep this order: PreferenceFolder before anything derived from it,
    ''' CurrentDatabaseName after PreferenceFolder, and AppConfigFilename before the config file is
    ''' created or read. UniqueFolderName is used only to build the shared folder path.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String, ByVal UniqueFolderName As String)
        Try
            ' Preference Folder in Windows User Data 
            ' The old "Task List Plus" folder is copied in before the setter creates the folder.
            If Not Utilities.Computer.FolderExists(sPreferenceFolder) AndAlso Utilities.Computer.FolderExists(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Task List Plus\") Then
                ' Created before the copy so CopyDirectory has a target; the PreferenceFolder
                ' setter below then finds it already present.
                IO.Directory.CreateDirectory(sPreferenceFolder)
                If Utilities.Computer.CopyDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Task List Plus\", sPreferenceFolder, False) Then IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Task List Plus\", True)
            End If
            Me.PreferenceFolder = sPreferenceFolder

            AppLayoutFolder = PreferenceFolder & "\Column Layouts\"
            AppLookupFolder = PreferenceFolder & "\Lookups\"
            ' No separator is added here because PreferenceFolder already ends with a backslash;
            ' "C:\Prefs\" gives "C:\Prefs\" followed directly by the config file name.
            AppConfigFilename = PreferenceFolder & "Gallanex.UI.Impact.TaskList.v4.Config.xml"
            ' Me is needed because the parameter of the same name hides the property; without it
            ' the parameter would be assigned and no database folder created.
            Me.CurrentDatabaseName = CurrentDatabaseName

            ' A Nothing argument compares equal to String.Empty in VB, so it is skipped as well,
            ' leaving PreferenceFolderShared to fall back to the own folder.
            If sPreferenceFolderShared <> String.Empty Then
                ' For example, "S:\Data" and "Team1" give "S:\Data\Gallanex\TaskList\Team1".
                ' The getter then appends the trailing backslash.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\TaskList\" & UniqueFolderName
                ' The shared folder is created here, not by its setter; the getter has already
                ' added the trailing backslash when it is checked.
                If Not Utilities.Computer.FolderExists(PreferenceFolderShared) Then
                    IO.Directory.CreateDirectory(PreferenceFolderShared)
                End If
            End If

            ' These three are bare file names rather than full paths, unlike the names assigned
            ' below.
            xmlFileNameBaseLayout = "BaseLayout.Layout"
            xmlFileNameBaseLayoutContacts = "BaseLayoutContacts.Layout"
            xmlFileNameBaseLayoutFactory = "BaseLayout.Factory"

            ' Each path is fixed at construction from PreferenceFolder; later changes to
            ' PreferenceFolder do not update them.
            xmlFileNameTaskPriorities = PreferenceFolder & "\TaskPriorities.xml"
            xmlFileNameTaskTypes = PreferenceFolder & "\TaskTypes.xml"
            xmlFileNameTaskEvents = PreferenceFolder & "\TaskEvents.xml"
            xmlFileNameTaskDates = PreferenceFolder & "\TaskDates.xml"
            xmlFileNameTaskAvailUsers = PreferenceFolder & "\TaskAvailUsers.xml"
            xmlFileNameTaskOptions = PreferenceFolder & "\TaskOptions.xml"

            xmlFileNameToolbarLayout = PreferenceFolder & "\ToolbarLayouts.V4.xml"
            xmlFileNameToolbarLayoutFactory = PreferenceFolder & "\ToolbarLayoutsFactory.V4.xml"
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
            xmlFileNamePanelLayoutCalendar = PreferenceFolder & "\PanelLayoutsCalendar.V4.xml"
            xmlFileNamePanelLayoutCalendarFactory = PreferenceFolder & "\PanelLayoutsCalendarFactory.V4.xml"
            xmlFileNamePowerNotes = PreferenceFolder & "\PowerNotes.xml"

            ' If we do not have the config file.. create it an empty one..
            If Not IO.File.Exists(AppConfigFilename) Then CreateConfigXMlFile()
            ' Try to import the raw data from the XML file directly into the table. 
            ' If its not self document-able then we know we have a problem and
            ' should try to re-create it.
            With Me.oDataSetConfig
                ' CreateConfigXMlFile writes the file with its schema, but SetValue writes without
                ' one. After the first change the columns are therefore inferred as text on load,
                ' so the primary key is set again on every load for Rows.Find in GetValue and
                ' SetValue to work.
                Try
                    .ReadXml(AppConfigFilename)
                    ' If the file holds duplicate or empty PreferenceName values, setting the key
                    ' throws and the file is rebuilt below as if its data were corrupt.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' The Raw data in the file is corrupt.
                    .Reset()
                    ' Deleting the file discards every stored preference, not only the bad rows;
                    ' the defaults from CreateConfigXMlFile replace them.
                    IO.File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    ' This second read is not guarded here; if it fails too, the outer Catch logs
                    ' it and the object may be left without a config table, after which GetValue
                    ' returns Nothing and SetValue writes nothing.
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With

        Catch ex As Exception
            ' Any failure above is logged and swallowed: the steps after the failing one are
            ' skipped, so a constructed object can have some paths unset.
            Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh default config table and overwrites AppConfigFilename with it; oDataSetConfig
    ''' is not touched, so the defaults only take effect when the constructor reads the file back.
    ''' AppConfigFilename must be set before this is called.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim ds As New DataSet
        Dim dt As DataTable = New DataTable(ConfigTableName)
        Dim PKeys(0) As DataColumn
        Dim dcol As DataColumn

        ' SOME OF THIS WILL GO AWAY ONCE ALL PREFERENCES ARE LOADED AND SAVED 
        ' FROM THIS CLASS.
        dcol = dt.Columns.Add("id", Type.GetType("System.Int32"))
        ' id only numbers the rows; every lookup goes through PreferenceName.
        dcol.AutoIncrement = True

        ' Preference Name
        dt.Columns.Add("PreferenceName", Type.GetType("System.String"))
        ' Preference Value
        dt.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        PKeys(0) = dt.Columns("PreferenceName")
        ' With PreferenceName as key, adding a default row whose name already exists throws
        ' ConstraintException, so each name below must be unique.
        dt.PrimaryKey = PKeys

        Dim dr As DataRow
        dr = dt.NewRow
        ' Switch-style rows hold the text "TRUE" or "FALSE", matching the exact comparison that
        ' SharedPreferences uses.
        dr.Item("PreferenceName") = "MasterSwitch"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "MasterSwitch.CompanyDetailViewName"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "MasterSwitch.GroupDetailViewName"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "MasterSwitch.ContactDetailViewName"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "MasterSwitch.OpportunityDetailViewName"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        ' A fresh config starts with SharedPreferences on, so the shared-aware paths point to the
        ' shared folder, or to the own folder when none was given.
        dr.Item("PreferenceName") = "SharedPreferences"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "Project.Switch"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "ExtendedFields.Switch"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        ' for automatic opportunity creation for projects
        dr = dt.NewRow
        dr.Item("PreferenceName") = "Project.CustomTable"
        ' Empty values read back as String.Empty through GetValue.
        dr.Item("PreferenceValue") = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "Project.ProjectName.Field"
        dr.Item("PreferenceValue") = ""
        dt.Rows.Add(dr)


        ' Project Deduct Hours Switch
        dr = dt.NewRow
        dr.Item("PreferenceName") = "Project.Deduct.Switch"
        dr.Item("PreferenceValue") = ""
        dt.Rows.Add(dr)

        ' Project Deduct Hours Field
        dr = dt.NewRow
        dr.Item("PreferenceName") = "Project.Deduct.Field"
        dr.Item("PreferenceValue") = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "QuickBooks.Switch"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "QuickBooks.Post.Now"
        dr.Item("PreferenceValue") = "0"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "QuickBooks.LinkField"
        dr.Item("PreferenceValue") = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "FormFloat"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "EditSwitch"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "TaskList.AutoRefresh"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "TaskList.AutoRefreshMinutes"
        ' Like every value in this table, the number is stored as text and has to be converted by
        ' whoever reads it.
        dr.Item("PreferenceValue") = "30"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "EditHyperLinksON"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "TagModeSwitch"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "CurrentLayout"
        dr.Item("PreferenceValue") = "BaseLayout.Layout"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "FieldSelectorGroupTogether"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr.Item("PreferenceName") = "CurrentDateRange"
        dr.Item("PreferenceValue") = "1"
        dt.Rows.Add(dr)

        ' Current Date Range Start
        dr = dt.NewRow
        dr.Item("PreferenceName") = "CurrentDateRangeStart"
        ' The current date and time go into a text column, so they are kept as text fixed when the
        ' file is created.
        dr.Item("PreferenceValue") = Now
        dt.Rows.Add(dr)

        ' Current Date Range End
        dr = dt.NewRow
        dr.Item("PreferenceName") = "CurrentDateRangeEnd"
        dr.Item("PreferenceValue") = Now
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "Calendar.AlwaysStartupOnTodaysDate"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "Toolbar.Visible"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "PrintFitMode"
        dr.Item("PreferenceValue") = "1"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("PreferenceName") = "PullContactFields"
        dr.Item("PreferenceValue") = "TRUE"
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr.Item("PreferenceName") = "DisplayContactFields"
        dr.Item("PreferenceValue") = "Prefix"
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr.Item("PreferenceName") = "DisplayInvitations"
        dr.Item("PreferenceValue") = "FALSE"
        dt.Rows.Add(dr)

        ds.Tables.Add(dt)

        ' Save the file.
        ds.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

        ds.Tables.Remove(dt)
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' The name is trimmed before lookup, so " FormFloat " finds "FormFloat". A missing row or
    ''' DBNull gives String.Empty, but any exception, such as no config table being loaded, gives
    ''' Nothing after logging. VB's = treats that Nothing like an empty string, though calling a
    ''' member on it throws.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then Return String.Empty
            If dr.Item("PreferenceValue") Is DBNull.Value Then Return String.Empty
            Return dr.Item("PreferenceValue")
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a row when the trimmed name is new, otherwise overwrites its value, then writes the
    ''' whole DataSet to AppConfigFilename, so every call costs a full file write. Returns Value on
    ''' success.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Dim ndr As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ndr.Item("PreferenceName") = AttributeName.Trim
                ndr.Item("PreferenceValue") = Value
                ' Tables(0) here and Tables(ConfigTableName) above are taken to be the same table;
                ' the config file holds that one table.
                oDataSetConfig.Tables(0).Rows.Add(ndr)
            Else
                dr.Item("PreferenceValue") = Value
            End If
            Dim ipass As Integer = 0
            ' Polls every 100 ms and gives up after 51 waits, about 5.1 seconds, then writes
            ' anyway; a write that still collides goes to the Catch below.
            Do While Utilities.Computer.FileInUse(AppConfigFilename)
                System.Threading.Thread.Sleep(100)
                ipass += 1
                If ipass > 50 Then
                    Exit Do
                End If
            Loop
            ' This writes without the schema, unlike CreateConfigXMlFile, which is why the
            ' constructor sets the primary key again after each load.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' After a failed write it waits 3 seconds and tries once more. Nothing is returned
            ' whether or not that retry succeeds, so callers cannot tell the two cases apart. With
            ' no config table loaded nothing is written.
            Utilities.LogError.Write(ex, "PreferencesDataSet:SetValue")
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then Return Nothing
            System.Threading.Thread.Sleep(3000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch xex As Exception
                Utilities.LogError.Write(xex, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shared by GetValue and SetValue and filled by the constructor; as a field initializer it
    ''' exists before the constructor body runs, even though it is declared at the end of the class.
    ''' </summary>
    Dim oDataSetConfig As New DataSet

End Class
