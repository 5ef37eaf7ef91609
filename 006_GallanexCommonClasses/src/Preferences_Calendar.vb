' Keeps a calendar's preferences in two forms: a key/value table loaded from an XML config file,
' and the folder and file paths where the calendar's other XML and layout files live. The
' constructor runs upgrade steps when needed, sets the private folder, the database name and an
' optional shared folder, then loads the config file into oDataSetConfig. When that file is
' missing or will not load, CreateConfigXMlFile first writes a fresh file of defaults. GetValue
' and SetValue read and change rows by PreferenceName. SetValue writes the whole table back
' whenever a value changes.
Imports System.IO
Imports Gallanex.Common.Utilities


''' <summary>
''' An instance is usable only after a constructor has set PreferenceFolder and loaded the config
''' table. Both constructors do this inside one Try, so a failure leaves the object partly set up,
''' and later lookups then return Nothing or empty strings.
''' </summary>
Public Class Preferences_Calendar
    ''' <summary>
    ''' CreateConfigXMlFile writes a table with this name, and GetValue and SetValue look it up by
    ''' this name. The constructor's primary key and SetValue's insert use Tables(0) instead, so the
    ''' config table must be the first table in the file.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"
    Private _AppLayoutFolder As String
    Private _AppFilterFolder As String
    Private _AppLookupFolder As String
    Private _AppTemplateFolder As String
    Private _AppConfigFilename As String
    Dim AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Stored as the config row "SharedPreferences" rather than in a field, so it is read from the
    ''' table on every access. Only the exact text "TRUE" reads as True; a missing row, an empty
    ''' value, or Nothing from a failed GetValue all read as False. Setting it goes through
    ''' SetValue, which rewrites the config file when the text changes. Its value decides, on each
    ''' read, which folder xmlFileNameColorRules and xmlFileNameCalendarOptions point to.
    ''' </summary>
    Property SharedPreferences As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(value As Boolean)
            ' Writes "TRUE" or "FALSE", the same words the other switches in the defaults use.
            SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
        End Set
    End Property
#Region "Properties"
    ''' <summary>
    ''' Starts as Nothing, so PreferenceFolder must be set before it is read; otherwise the getter's
    ''' EndsWith call throws.
    ''' </summary>
    Private _PreferenceFolder As String
    Property PreferenceFolder() As String
        Get
            ' The getter normalises the stored field itself, so after the first read the field
            ' keeps the trailing backslash. For example, "C:\Prefs" is stored back as "C:\Prefs\".
            ' Callers that append names with no separator, such as the constructor's config file
            ' name and CurrentDatabaseFolder, rely on this.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder += "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value
            ' The value is kept even when creating the folder fails. The failure is only logged,
            ' so later reads and writes under the folder can still fail.
            Try
                If Not Computer.FolderExists(_PreferenceFolder) Then IO.Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing unless the constructor received a non-empty shared root, and the getter throws
    ''' on Nothing. Paths that use the shared folder need a shared root: date colors always do, and
    ''' color rules and options do when SharedPreferences is on.
    ''' </summary>
    Private _PreferenceFolderShared As String
    Property PreferenceFolderShared() As String
        Get
            ' Normalised the same way as PreferenceFolder. The constructor's value already ends in
            ' a backslash, so this matters only for values assigned later.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            ' Unlike PreferenceFolder, setting this creates no folder; the constructor creates it
            ' separately.
            _PreferenceFolderShared = value
        End Set
    End Property
    ''' <summary>
    ''' Used only until a constructor assigns the name passed in. The two-argument constructor
    ''' assigns an empty string.
    ''' </summary>
    Private _CurrentDatabaseName As String = "DATABASENAME"
    Public Property CurrentDatabaseName As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(value As String)
            ' The name is stored before the folder check because CurrentDatabaseFolder reads it
            ' back. PreferenceFolder must already be set, which is why the constructor assigns the
            ' folder first.
            _CurrentDatabaseName = value
            If Not IO.Directory.Exists(CurrentDatabaseFolder) Then IO.Directory.CreateDirectory(CurrentDatabaseFolder)
        End Set
    End Property
    ''' <summary>
    ''' Built from the private folder, a fixed "CurrentDatabase" level and the database name. For
    ''' example, "C:\Prefs" and "Sales" give "C:\Prefs\CurrentDatabase\Sales\", while an empty name
    ''' gives "C:\Prefs\CurrentDatabase\\". Each read checks for the folder and may create it, so
    ''' every property built on it touches the file system.
    ''' </summary>
    ReadOnly Property CurrentDatabaseFolder As String
        Get
            Dim d As String = PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
            If Not Computer.FolderExists(d) Then IO.Directory.CreateDirectory(d)
            Return d
        End Get
    End Property
    ReadOnly Property CustomViewFileName() As String
        Get
            ' The fixed part begins with its own backslash while CurrentDatabaseFolder already
            ' ends with one. For example, the result is
            ' "C:\Prefs\CurrentDatabase\Sales\\CustomViews.xml". The same pattern holds for the
            ' other file names below that append to a folder.
            Return CurrentDatabaseFolder & "\CustomViews.xml"
        End Get
    End Property
    ''' <summary>
    ''' Not a file path: it returns the name GetTableName gives for the TBL_ACTIVITY entry.
    ''' </summary>
    ReadOnly Property EntityName() As String
        Get
            Return ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        End Get
    End Property

    ReadOnly Property xmlFileNamePowerNotes As String
        Get
            ' Always in the private folder, whatever SharedPreferences says.
            Return PreferenceFolder & "\PowerNotes.xml"
        End Get
    End Property
    ''' <summary>
    ''' This and the four layout names below are bare file names with no folder. The constructor
    ''' sets them to fixed defaults, and whoever uses them must add a folder.
    ''' </summary>
    Private _xmlFileNameBaseLayout As String
    Property xmlFileNameBaseLayout() As String
        Get
            Return _xmlFileNameBaseLayout
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayout = value
        End Set
    End Property
    Private _xmlFileNameBaseLayoutFactory As String
    Property xmlFileNameBaseLayoutFactory() As String
        Get
            Return _xmlFileNameBaseLayoutFactory
        End Get
        Set(ByVal value As String)
            _xmlFileNameBaseLayoutFactory = value
        End Set
    End Property

    ''' <summary>
    ''' These stay empty strings only if the constructor fails before it assigns them.
    ''' </summary>
    Private _xmlFileNameCurrentLayoutTaskList As String = ""
    Property xmlFileNameCurrentLayoutTaskList() As String
        Get
            Return _xmlFileNameCurrentLayoutTaskList
        End Get
        Set(ByVal value As String)
            _xmlFileNameCurrentLayoutTaskList = value
        End Set
    End Property
    Private _xmlFileNameCurrentLayoutSchedule As String = ""
    Property xmlFileNameCurrentLayoutSchedule() As String
        Get
            Return _xmlFileNameCurrentLayoutSchedule
        End Get
        Set(ByVal value As String)
            _xmlFileNameCurrentLayoutSchedule = value
        End Set
    End Property
    Private _xmlFileNameCurrentLayoutPowerNotes As String = ""
    Property xmlFileNameCurrentLayoutPowerNotes() As String
        Get
            Return _xmlFileNameCurrentLayoutPowerNotes
        End Get
        Set(ByVal value As String)
            _xmlFileNameCurrentLayoutPowerNotes = value
        End Set
    End Property
    ReadOnly Property xmlFileNameColorRules() As String
        Get
            ' Chosen afresh on every read, since SharedPreferences reads the config table each
            ' time. Flipping the switch moves where the rules are found with no other change. With
            ' sharing on, the shared folder must have been set.
            If SharedPreferences Then
                Return PreferenceFolderShared & "\ColorRules.xml"
            Else
                Return PreferenceFolder & "\ColorRules.xml"
            End If
        End Get
    End Property
    ReadOnly Property xmlFileNameDateColor() As String
        Get
            ' Always the shared folder, even when SharedPreferences is off, so this path needs a
            ' shared root passed to the constructor.
            Return PreferenceFolderShared & "\DateColors.xml"
        End Get
    End Property
    ''' <summary>
    ''' Per-database files: each name from here on that starts from CurrentDatabaseFolder lives in
    ''' the current database's folder. Changing CurrentDatabaseName therefore moves all of them at
    ''' once, and each read may create that folder.
    ''' </summary>
    ReadOnly Property xmlFileNameCalendarResources() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarResourcesv7.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarResourcesSets() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarResourcesSets.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarPriorities() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarPriorities.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarLayout() As String
        Get
            Return CurrentDatabaseFolder & "\ScheduleLayout.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarEvents() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarEvents.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarGoogle() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarGoogle.xml"
        End Get
    End Property

    ReadOnly Property xmlFileNameCalendarFilters() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarFilters.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarTypes() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarTypes.xml"
        End Get
    End Property

    ' The activity types of projects and the types' edit forms, beside the calendar's types (the
    ' files the calendar's settings panel keeps them in).
    ReadOnly Property xmlFileNameCalendarTypesProjects() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarTypesProjects.xml"
        End Get
    End Property

    ReadOnly Property xmlFileNameCalendarTypesEditForm() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarTypesEditForm.xml"
        End Get
    End Property

    ReadOnly Property xmlFileNameCalendarAvailUsers() As String
        Get
            Return CurrentDatabaseFolder & "\CalendarAvailUsers.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameCalendarOptions() As String
        Get
            ' The same shared or private choice as xmlFileNameColorRules, made again on every
            ' read.
            If SharedPreferences Then
                Return PreferenceFolderShared & "\CalendarOptions.V7002.xml"
            Else
                Return PreferenceFolder & "\CalendarOptions.V7002.xml"
            End If

        End Get
    End Property
    ReadOnly Property xmlFileNameLookupRules() As String
        Get
            Return CurrentDatabaseFolder & "\LookupRules.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNamePanelLayout() As String
        Get
            ' Private folder only, like the toolbar layouts below.
            Return PreferenceFolder & "\PanelLayouts.V7.002.xml"
        End Get
    End Property

    ''' <summary>
    ''' Full path of the key/value config file. The constructor's load, CreateConfigXMlFile and
    ''' SetValue's writes all use it, so it must be set before any of them run.
    ''' </summary>
    Property AppConfigFilename As String
        Get
            Return _AppConfigFilename
        End Get
        Set(value As String)
            _AppConfigFilename = value
        End Set
    End Property
    ReadOnly Property xmlFileNameToolbarLayout() As String
        Get
            Return PreferenceFolder & "\ToolbarLayouts.V7002.xml"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' In-memory copy of the config file. GetValue reads it, and SetValue changes it and writes all
    ''' of it back. After loading, its config table is keyed on PreferenceName so Rows.Find can look
    ''' rows up by name.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    ''' <summary>
    ''' Passes an empty database name, so per-database files go under the "CurrentDatabase\\" folder
    ''' described at CurrentDatabaseFolder.
    ''' </summary>
    Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
    End Sub
    ''' <summary>
    ''' Order matters here. First come the upgrades, then the private folder, then the database
    ''' name, which needs the folder. Next comes the config file name, which needs the folder's
    ''' trailing backslash, and last the load. Everything runs inside one Try, so an exception at
    ''' any step is logged and every later step is skipped.
    ''' </summary>
    Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            ' The upgrades run only when the support folder under the preference path does not
            ' exist. They run before any folder or config file below is touched, the V6-to-V7 step
            ' before the V12 step.
            If Not Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) Then
                'Call upgrade method
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Goes through the setter, which creates the folder if it is missing.
            PreferenceFolder = sPreferenceFolder
            ' Me. is needed because the parameter has the same name as the property; without it
            ' the line would assign the parameter to itself.
            Me.CurrentDatabaseName = CurrentDatabaseName
            ' Relies on the PreferenceFolder getter adding the trailing backslash. For
            ' example, "C:\Prefs" gives "C:\Prefs\Gallanex.UI.Impact.Calendar.v12.Config.xml".
            AppConfigFilename = PreferenceFolder & "Gallanex.UI.Impact.Calendar.v12.Config.xml"

            ' An empty shared root leaves PreferenceFolderShared as Nothing, so paths that need
            ' the shared folder throw when read.
            If sPreferenceFolderShared <> String.Empty Then
                ' The shared root is extended with "\Gallanex\Calendar\". A root that already
                ' ends in a backslash yields a doubled separator, for example
                ' "S:\\Gallanex\Calendar\".
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Calendar\"
                ' A failure to create the shared folder is logged, and construction carries on
                ' with the private settings.
                Try
                    If Not Computer.FolderExists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
                Catch ex As Exception
                    LogError.Write(ex, "PreferencesDataSet:New")
                End Try
            End If

            ' Fixed default layout file names with no folder.
            xmlFileNameBaseLayout = "BaseLayout.Layout"
            xmlFileNameBaseLayoutFactory = "BaseLayout.Factory"
            xmlFileNameCurrentLayoutTaskList = "TaskList.Layout"
            xmlFileNameCurrentLayoutSchedule = "Schedule.Layout"
            xmlFileNameCurrentLayoutPowerNotes = "PowerNotes.Layout"

            ' If creating the folder throws here, the outer Catch logs it and the config file is
            ' never loaded.
            If Not Computer.FolderExists(PreferenceFolder) Then Directory.CreateDirectory(PreferenceFolder)
            ' A missing config file is replaced by the defaults before the read below, so ReadXml
            ' has a file to read unless writing it failed.
            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            With oDataSetConfig
                Try
                    ' The primary key is set after every read so Rows.Find in GetValue and
                    ' SetValue can look rows up by PreferenceName. A file saved by SetValue
                    ' carries no schema, so the key is not taken from the file.
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' A file that cannot be read or keyed, such as bad XML, no PreferenceName
                    ' column or a name appearing twice, is deleted and rebuilt from defaults. All
                    ' stored values are then lost.
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    ' Reset clears whatever tables and rows the failed read left behind. The
                    ' second read therefore starts from an empty DataSet instead of merging into
                    ' them.
                    .Reset()
                    ' If this second read fails too, the exception reaches the outer Catch and the
                    ' DataSet may hold no config table.
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With
        Catch ex As Exception
            ' After logging, the constructor returns normally, so callers get an object even when
            ' the config never loaded.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' Writes a new config file holding the default value of each listed preference, overwriting
    ''' AppConfigFilename. It builds the table in a throwaway DataSet, not oDataSetConfig, so the
    ''' caller must read the file back afterwards, as the constructor does. Every value is stored as
    ''' text. The primary key on PreferenceName makes Rows.Add throw a ConstraintException if a name
    ''' is added twice, so new defaults need unique names.
    ''' </summary>
    Sub CreateConfigXMlFile()
        Dim ds As New DataSet
        Dim dtConfig As New DataTable(ConfigTableName)
        ' With the DataColumn defaults, id counts up from 0 by 1 as rows are added, numbering rows
        ' in insertion order. GetValue and SetValue never search on it.
        Dim dcID As DataColumn = dtConfig.Columns.Add("id", Type.GetType("System.Int32"))
        dcID.AutoIncrement = True
        dtConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
        dtConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' Key on PreferenceName, the column GetValue and SetValue search.
        Dim pks(0) As DataColumn
        pks(0) = dtConfig.Columns("PreferenceName")
        dtConfig.PrimaryKey = pks
        Dim configRow As DataRow = dtConfig.NewRow 'column "ID" will be automatically incremented 
        ' The defaults follow. Each block makes a row, sets a name and a text value, then adds it.
        ' Row order only decides each row's id and its place in the file.
        configRow("PreferenceName") = "MasterSwitch"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "ResourceSet.Switch"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "ExtendedFields.Switch"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Project.Deduct.Field"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "QuickBooks.Switch"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "QuickBooks.Post.Now"
        configRow("PreferenceValue") = "0"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "QuickBooks.LinkField"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "FormFloat"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "EditSwitch"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.AutoAdjustTimeline"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Engineering.Delete.CheckAccessorName"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        ' Matches the name the constructor assigns to xmlFileNameBaseLayout.
        configRow("PreferenceName") = "CurrentLayout"
        configRow("PreferenceValue") = "BaseLayout.Layout"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "FieldSelectorGroupTogether"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "CurrentDateRange"
        configRow("PreferenceValue") = "1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "CurrentDateRangeStart"
        ' The moment of creation rather than fixed text, put into the string column. Both range
        ' ends start at the same moment.
        configRow("PreferenceValue") = Now
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "CurrentDateRangeEnd"
        configRow("PreferenceValue") = Now
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "HideToolbar"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "PrintFitMode"
        configRow("PreferenceValue") = "1" 'Pagination
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "PullContactFields"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "DisplayContactFields"
        configRow("PreferenceValue") = "Prefix"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.SelectionStyle"
        configRow("PreferenceValue") = "FREE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.UseGradientFill"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationAlwaysShow"
        configRow("PreferenceValue") = "FREE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationAlwaysAccept"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationStatus"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationAccepted"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationAcceptedColor"
        configRow("PreferenceValue") = "-5512063"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationTentative"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ACTInvitationTentativeColor"
        configRow("PreferenceValue") = "-786188"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.MultipleColumns"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.MultipleColumns.Monthly"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.MultipleColumns.TaskList.Filter"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.MultipleResources"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.DisplayUnAssignedColumn"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.FirstDayOfWeek"
        configRow("PreferenceValue") = "7"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.FirstWeekOfyear"
        configRow("PreferenceValue") = "0"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.HourFormat"
        configRow("PreferenceValue") = "0"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.DynamicColumnField"
        configRow("PreferenceValue") = "Resources"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.ColumnGroupingFieldWarning"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.AllowDrop"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.BoldDatesMode"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.RefreshAllDates"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        configRow("PreferenceName") = "Calendar.WeekNumbers"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule1.CustomDateFormatDaily"
        ' .NET custom date format strings. For example, "dddd , MMMM d" gives the full day name, a
        ' space and a comma, the full month name and the day number.
        configRow("PreferenceValue") = "dddd , MMMM d"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule1.CustomDateFormatWorkWeek"
        configRow("PreferenceValue") = "ddd, MMM dd"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule1.CustomDateFormatWeekly"
        configRow("PreferenceValue") = "dddd , MMMM d"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'create NEW ROW with new DATA
        ' The day count and the seven day switches below are separate rows. The defaults agree,
        ' with five TRUE switches from Monday to Friday, but nothing here keeps them in step.
        configRow("PreferenceName") = "Schedule.WorkWeek.DayCount"
        configRow("PreferenceValue") = "5"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Monday"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Tuesday"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Wednesday"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Thursday"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Friday"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Saturday"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkWeek.Sunday"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkStartTime"
        configRow("PreferenceValue") = "480"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MaxAllDayRows"
        configRow("PreferenceValue") = "4"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkEndTime"
        configRow("PreferenceValue") = "1020"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayStartTime"
        configRow("PreferenceValue") = "7"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayEndTime"
        configRow("PreferenceValue") = "19" '7.00PM
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.HideTime"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.HideIconAndText"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MultiRows"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.HideMyName"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.CompressWeenEnds"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)


        'Schedule: Super Tooltip
        configRow = dtConfig.NewRow
        ' Three switches, then the body font and the footer font. Each font is split into a name,
        ' a size and three style flags stored as separate rows.
        configRow("PreferenceName") = "Schedule.SuperTooltip.Switch"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltip.SwitchStandard"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltip.SwitchExtended"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFont.Size"
        configRow("PreferenceValue") = "8.25"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFooterFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFooterFont.Size"
        configRow("PreferenceValue") = "8.25"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFooterFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFooterFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.SuperTooltipFooterFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayViewFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayViewFont.Size"
        configRow("PreferenceValue") = "6.75"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayViewFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayViewFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayViewFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayFont.Size"
        ' An empty size is stored as "", which GetValue returns exactly as it does for a missing
        ' key, so callers cannot tell the two apart.
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DayFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.Month.NumberofWeeks"
        configRow("PreferenceValue") = "5"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthFont.Name"
        configRow("PreferenceValue") = "Microsoft Sans Serif"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDayFont.Name"
        ' The print fonts use a different default family from the screen fonts above, and their
        ' sizes also start empty.
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDayFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.Print.DayFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDayFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDayFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintWeekFont.Name"
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintWeekFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintWeekFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintWeekFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintWeekFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintMonthFont.Name"
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintMonthFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintMonthFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintMonthFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintMonthFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDateHeadingFont.Name"
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDateHeadingFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDateHeadingFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDateHeadingFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintDateHeadingFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeaderFont.Name"
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeaderFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeaderFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeaderFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeaderFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintFooterFont.Name"
        configRow("PreferenceValue") = "ARIAL"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintFooterFont.Size"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintFooterFont.Bold"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintFooterFont.Italic"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintFooterFont.Underline"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        ' The header and footer texts start empty, so GetValue returns "" for them until SetValue
        ' stores something.
        configRow("PreferenceName") = "Schedule.PrintLeftHeader"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintCenterHeader"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintRightHeader"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintLeftFooter"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintCenterFooter"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintRightFooter"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintUsingColor"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintHeader"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintLayout"
        configRow("PreferenceValue") = "One Page"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.PrintUsingWordWrap"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.UniquePanelsPosition"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WorkingHourBackgroundStyle.BackColor"
        configRow("PreferenceValue") = "-1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.NonWorkingHourBackgroundStyle.BackColor"
        configRow("PreferenceValue") = "-526345"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.WeekDaysBackgroundStyle.BackColor"
        configRow("PreferenceValue") = "-1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MonthDaysFormatStyle.BackColor"
        configRow("PreferenceValue") = "-1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.AlternatingMonthDaysFormatStyle.BackColor"
        configRow("PreferenceValue") = "-1644826"
        dtConfig.Rows.Add(configRow)
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "MonthDaysFormatStyle.BackColor"
        configRow("PreferenceValue") = "-1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'RowHeight
        configRow("PreferenceName") = "Schedule.RowHeight"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.Interval"
        ' Stored as the option's name, not a number, like the time format and the timeline
        ' intervals below.
        configRow("PreferenceValue") = "ThirtyMinutes"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.TimeFormat"
        configRow("PreferenceValue") = "TwelveHours" 'TwelveHours
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.TextMember"
        configRow("PreferenceValue") = "ScheduledWith"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DescriptionMembers"
        ' One text value holding a comma-separated list of field names, not one row per field.
        configRow("PreferenceValue") = "Regarding, Details"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.OwnerMember"
        configRow("PreferenceValue") = "AccessorName"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DisplayIconsType"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DisplayIconsInvitations"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DisplayIconsSecondary"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DisplayIconsActivitySeries"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.DisplayIconProjectTotals"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.EachFieldOnItsOwnLine"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.CompressBlankFields"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.FieldDivider"
        configRow("PreferenceValue") = "(none)"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.FieldLabels"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.FieldLabels.Length"
        configRow("PreferenceValue") = "3"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ContactsDisplay"
        configRow("PreferenceValue") = "Contacts and Users ( ACT! default)"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ContactsDisplayOrder"
        configRow("PreferenceValue") = "LASTNAME"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.CacheDaysInFuture"
        configRow("PreferenceValue") = "0"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.CacheDaysInPast"
        configRow("PreferenceValue") = "0"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow 'DisplayIconsPrivate
        configRow("PreferenceName") = "Schedule.DisplayIconsPrivate"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.StopMouseDrag"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MouseMoveEvent"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MouseDoubleClick"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MouseDoubleClickActivityType"
        configRow("PreferenceValue") = "Meeting"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MouseDrag"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.MouseDragActivityType"
        configRow("PreferenceValue") = "Meeting"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.CreateLookupSelectedDateOnly"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ShowHeader"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ShowFooter"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ShowSideBarRight"
        configRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.ShowSideBarLeft"
        configRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(configRow)

        'colorrules for holidays.
        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Schedule.HolidayColor"
        configRow("PreferenceValue") = "Khaki"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        ' Each of the three tiers takes an interval, a count and a custom format. All three are
        ' written even though the tier setting starts at one tier.
        configRow("PreferenceName") = "Timeline.TimescaleTiers"
        configRow("PreferenceValue") = "OneTier"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.TopTier.Interval"
        configRow("PreferenceValue") = "Month"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.TopTier.Count"
        configRow("PreferenceValue") = "1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.TopTier.CustomFormat"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)


        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.MiddleTier.Interval"
        configRow("PreferenceValue") = "Week"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.MiddleTier.Count"
        configRow("PreferenceValue") = "1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.MiddleTier.CustomFormat"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.BottomTier.Interval"
        configRow("PreferenceValue") = "Day"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.BottomTier.Count"
        configRow("PreferenceValue") = "1"
        dtConfig.Rows.Add(configRow)

        configRow = dtConfig.NewRow
        configRow("PreferenceName") = "Timeline.BottomTier.CustomFormat"
        configRow("PreferenceValue") = ""
        dtConfig.Rows.Add(configRow)

        ' The table joins the DataSet only after all rows are in. It is then written with the
        ' schema inline, so the new file carries the column types along with the defaults.
        ds.Tables.Add(dtConfig)

        ds.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ' The table leaves the temporary DataSet before Dispose. The defaults now live only in the
        ' file, which the constructor reads back into oDataSetConfig.
        ds.Tables.Remove(dtConfig)
        ds.Dispose()

    End Sub
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this method. The name is trimmed before
    ''' lookup, so " HideToolbar " finds "HideToolbar". It returns "" for a missing row or a DBNull
    ''' value and the stored text otherwise. Only an exception returns Nothing, after logging, for
    ''' example a call made before the config table loaded, when the table lookup gives Nothing.
    ''' </summary>
    <DebuggerStepThrough>
    Function GetValue(ByVal AttributeName As String) As String
        Try
            ' Rows.Find needs the primary key the constructor set. Without it Find throws, and the
            ' call returns Nothing.
            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then Return String.Empty
            If row("PreferenceValue") Is System.DBNull.Value Then Return String.Empty
            Return CStr(row("PreferenceValue"))
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing rather than "" marks a failed lookup. VB compares Nothing with a string as
            ' empty, which is why SharedPreferences then reads False.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Stores Value under the trimmed name, adding a row when the name is new. It writes the whole
    ''' DataSet to AppConfigFilename only when something changed. Setting the same text again leaves
    ''' the file alone and still returns Value. On the normal path it returns Value even when the
    ''' file stayed busy and nothing was written; on any exception it returns Nothing.
    ''' </summary>
    <DebuggerStepThrough>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim bWriteToXml As Boolean = False
            Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Dim ConfigRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow 'column "ID" will be automatically incremented

                ' The new row stores the name trimmed, as lookups trim it.
                ConfigRow("PreferenceName") = AttributeName.Trim
                ' Value is stored as given, without trimming.
                ConfigRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(ConfigRow)
                bWriteToXml = True
            Else
                ' A DBNull value counts as changed even when Value is empty, so the first set
                ' always replaces a null and triggers a write.
                If row("PreferenceValue") Is DBNull.Value OrElse Not row("PreferenceValue") = Value Then
                    row("PreferenceValue") = Value
                    bWriteToXml = True
                End If
            End If
            If bWriteToXml Then
                ' Waits for the file to be released. Each loop sleeps 100 ms per pass and gives up
                ' after its 51st pass, so one loop waits at most about 5.1 s and the two together
                ' about 10.2 s. A file released during the first loop but taken again before the
                ' second check gets a second full wait.
                Dim i As Integer
                While Computer.FileInUse(AppConfigFilename)
                    Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit While
                End While
                i = 0
                While Computer.FileInUse(AppConfigFilename)
                    Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit While
                End While
                ' If the file is still in use after both waits, nothing is written, and the new
                ' value lives only in memory until a later SetValue writes the whole table. This
                ' WriteXml uses the default mode, which leaves out the inline schema
                ' CreateConfigXMlFile wrote. The next load therefore infers the columns from the
                ' data, and the constructor sets the primary key itself.
                If Not Computer.FileInUse(AppConfigFilename) Then oDataSetConfig.WriteXml(AppConfigFilename)

            End If
            Return Value
        Catch ex As Exception
            ' Any exception in the block above leads here: wait one second, then, if the config
            ' table is loaded, try one full write. Every exception path returns Nothing, even
            ' when this retry succeeds, so callers get Value back only on the normal path.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            Threading.Thread.Sleep(1000)
            Try
                ' The Contains check keeps a DataSet that never loaded its config table from being
                ' written over the file.
                If oDataSetConfig.Tables.Contains(ConfigTableName) Then oDataSetConfig.WriteXml(AppConfigFilename)
            Catch exx As Exception
                LogError.Write(exx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
End Class
