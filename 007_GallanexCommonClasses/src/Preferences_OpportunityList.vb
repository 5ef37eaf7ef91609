' Keeps the opportunity-list preferences for one user. It holds a set of folder and file paths
' derived from the preference folder passed to the constructor, and a name/value table loaded from
' an XML config file in that folder. The constructor fills the paths and creates missing folders.
' It writes a default config file when none exists or when the existing one cannot be read, then
' loads it into oDataSetConfig with PreferenceName as primary key. GetValue and SetValue look rows
' up by that key, and SetValue rewrites the whole file on every call, so the table in memory and
' the file stay in step. SharedPreferences and the per-view current layout are thin wrappers over
' GetValue and SetValue, so they depend on the constructor having loaded the table first.
Imports System.IO

Public Class Preferences_OpportunityList

#Region " Variable Declarations"

    'These are Table names and are not generic enough for other DLLs
    '---------------------------------------
    Const ConfigTableName = "ConfigDataSet"
    Const PowerNotesTableName = "PowerNotes"


    ''' <summary>
    ''' Folder paths that the constructor fills from the preference folder argument. Their setters
    ''' only store the value and create no folders.
    ''' </summary>
    Private _AppDataFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppTemplateFolder As String
    Private _AppConfigFilename As String
    Private AssemblyInfo As New AssemblyInfo


    ''' <summary>
    ''' File-name fields. The constructor sets the BaseLayout group to bare file names with no
    ''' folder, and sets the rest to full paths under AppDataFolder. The fields initialised to an
    ''' empty string stay empty until the constructor reaches them.
    ''' </summary>
    Private _xmlFileNamePowerNotes As String
    Private _xmlFileNameBaseLayout As String
    Private _xmlFileNameBaseLayoutProducts As String
    Private _xmlFileNameBaseLayoutFactory As String
    Private _xmlFileNameBaseLayoutLineItems As String
    Private _xmlFileNameBaseLayoutLineItemsFactory As String
    Private _xmlFileNameBaseLayoutSetProducts As String
    Private _xmlFileNameBaseLayoutSetProductsFactory As String
    Private _xmlFileNameBaseLayoutOppActivities As String
    Private _xmlFileNameBaseLayoutOppActivitiesFactory As String
    Private _xmlFileNameCurrentLayout As String = ""
    Private _xmlFileNameColorRules As String = ""
    Private _xmlFileNameOpportunityListFilter As String = ""
    Private _xmlFileNameOpportunityID As String = ""
    Private _xmlFileNameLookupRules As String = ""
    Private _xmlFileNameTaskListsRules As String = ""
    Private _xmlFileNamePanelLayout As String = ""
    Private _xmlFileNamePanelLayoutFactory As String = ""
    Private _xmlFileNamePanelLayoutOpportunity As String = ""
    Private _xmlFileNamePanelLayoutOpportunityFactory As String = ""
    Private _xmlFileNameToolbarLayout As String = ""
    Private _xmlFileNameToolbarLayoutFactory As String = ""
    Private _xmlFileNameOpportunityStatus As String = ""
    Private _xmlFileNameOpportunityProcess As String = ""
    Private _xmlFileNameOpportunityDates As String = ""
    Private _xmlFileNameOpportunityAvailUsers As String = ""
    Private _xmlFileNameOpportunityProductList As String = ""
    Private _xmlFileNameTaskOptions As String = ""
    Private _xmlFileNameProductOptions As String = ""
    Private _xmlFileNameOpportunityLayout As String = ""

    ''' <summary>
    ''' Holds the loaded config table. The constructor fills it once, and SetValue then changes it
    ''' in place and writes it back to AppConfigFilename.
    ''' </summary>
    Private oDataSetConfig As New DataSet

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

    Public Property xmlFileNameBaseLayoutProducts() As String

        Get
            Return _xmlFileNameBaseLayoutProducts
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutProducts = Value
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

    Public Property xmlFileNameBaseLayoutLineItems() As String

        Get
            Return _xmlFileNameBaseLayoutLineItems
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLineItems = Value
        End Set

    End Property

    Public Property xmlFileNameBaseLayoutLineItemsFactory() As String

        Get
            Return _xmlFileNameBaseLayoutLineItemsFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutLineItemsFactory = Value
        End Set

    End Property

    Public Property xmlFileNameBaseLayoutSetProducts() As String

        Get
            Return _xmlFileNameBaseLayoutSetProducts
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutSetProducts = Value
        End Set

    End Property

    Public Property xmlFileNameBaseLayoutSetProductsFactory() As String

        Get
            Return _xmlFileNameBaseLayoutSetProductsFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutSetProductsFactory = Value
        End Set

    End Property

    Public Property xmlFileNameToolbarLayoutFactory() As String

        Get
            Return _xmlFileNameToolbarLayoutFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameToolbarLayoutFactory = Value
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

    Public Property xmlFileNameBaseLayoutOppActivities() As String

        Get
            Return _xmlFileNameBaseLayoutOppActivities
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutOppActivities = Value
        End Set

    End Property

    Public Property xmlFileNameBaseLayoutOppActivitiesFactory() As String

        Get
            Return _xmlFileNameBaseLayoutOppActivitiesFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNameBaseLayoutOppActivitiesFactory = Value
        End Set

    End Property

    ''' <summary>
    ''' A plain stored name, separate from the per-view layout names below, which live in the config
    ''' table rather than in a field.
    ''' </summary>
    Public Property xmlFileNameCurrentLayout() As String
        Get
            Return _xmlFileNameCurrentLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNameCurrentLayout = Value
        End Set
    End Property

    'This Property is created so that we do not blow away the existing property that is used by the Impact and MarketView Modules
    Public Property xmlFileNameCurrentLayout(ByVal EntityViewMode As String) As String

        Get
            ' The key is built from the view mode, so the mode "Opportunity" reads the row
            ' "CurrentGridExLayoutFileName.Opportunity".
            Dim value As String = GetValue("CurrentGridExLayoutFileName." & EntityViewMode)
            ' When nothing is stored, the default (for example "Opportunity.BaseLayout.layout") is
            ' saved at once through SetValue, so the first read of a new view mode also rewrites
            ' the config file. GetValue returns Nothing after an error, and VB compares Nothing as
            ' equal to String.Empty, so that case also falls back to the default.
            If value = String.Empty Then
                value = EntityViewMode & ".BaseLayout.layout"
                SetValue("CurrentGridExLayoutFileName." & EntityViewMode, value)
            End If
            Return value
        End Get
        Set(ByVal Value As String)

            ' Writes straight into the config table and the file; no field caches this value.
            SetValue("CurrentGridExLayoutFileName." & EntityViewMode, Value)

        End Set

    End Property


    Public Property xmlFileNameOpportunityID() As String
        Get
            Return _xmlFileNameOpportunityID
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityID = Value
        End Set
    End Property

    Public Property xmlFileNameColorRules() As String
        Get
            Return _xmlFileNameColorRules
        End Get
        Set(ByVal Value As String)
            _xmlFileNameColorRules = Value
        End Set
    End Property


    Public Property xmlFileNameOpportunityListFilter() As String
        Get
            Return _xmlFileNameOpportunityListFilter
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityListFilter = Value
        End Set
    End Property

    Public Property xmlFileNameOpportunityProcess() As String
        Get
            Return _xmlFileNameOpportunityProcess
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityProcess = Value
        End Set
    End Property

    Public Property xmlFileNameOpportunityStatus() As String

        Get
            Return _xmlFileNameOpportunityStatus
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityStatus = Value
        End Set

    End Property


    Public Property xmlFileNameOpportunityDates() As String

        Get
            Return _xmlFileNameOpportunityDates
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityDates = Value
        End Set

    End Property

    Public Property xmlFileNameOpportunityAvailUsers() As String

        Get
            Return _xmlFileNameOpportunityAvailUsers
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityAvailUsers = Value
        End Set

    End Property


    Public Property xmlFileNameOpportunityProductList() As String

        Get
            Return _xmlFileNameOpportunityProductList
        End Get
        Set(ByVal Value As String)
            _xmlFileNameOpportunityProductList = Value
        End Set

    End Property

    Public Property xmlFileNameProductOptions() As String

        Get
            Return _xmlFileNameProductOptions
        End Get
        Set(ByVal Value As String)
            _xmlFileNameProductOptions = Value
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


    Public Property xmlFileNamePanelLayoutOpportunityFactory() As String

        Get
            Return _xmlFileNamePanelLayoutOpportunityFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayoutOpportunityFactory = Value
        End Set

    End Property


    Public Property xmlFileNamePanelLayoutOpportunity() As String

        Get
            Return _xmlFileNamePanelLayoutOpportunity
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayoutOpportunity = Value
        End Set

    End Property

    Public Property xmlFileNamePanelLayoutFactory() As String

        Get
            Return _xmlFileNamePanelLayoutFactory
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayoutFactory = Value
        End Set

    End Property

    Public Property xmlFileNamePanelLayout() As String

        Get
            Return _xmlFileNamePanelLayout
        End Get
        Set(ByVal Value As String)
            _xmlFileNamePanelLayout = Value
        End Set

    End Property


#End Region

    ''' <summary>
    ''' Takes the preference folder argument as passed. The constructor derives every
    ''' AppDataFolder-based path from it once, so setting it later does not update those paths.
    ''' </summary>
    Public Property AppDataFolder() As String

        Get
            Return _AppDataFolder
        End Get
        Set(ByVal Value As String)
            _AppDataFolder = Value
        End Set

    End Property

    ''' <summary>
    ''' Read on each call from the host framework's supplemental file manager rather than stored, so
    ''' it needs a live framework instance and reflects the framework's current workgroup path.
    ''' </summary>
    Public ReadOnly Property AppDataFolderNetwork(ByVal HostFramework As Act.Framework.ActFramework) As String

        Get
            Return HostFramework.SupplementalFileManager.Workgroup.Path.ToString

        End Get

    End Property

    Public Property AppACTDataBaseFolder() As String

        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set

    End Property

    Public Property AppACTDataBaseFilesFolder() As String

        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set

    End Property


    Public Property AppLayoutFolder() As String

        Get
            Return _AppLayoutFolder
        End Get
        Set(ByVal Value As String)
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

    Public Property AppTemplateFolder() As String

        Get
            Return _AppTemplateFolder
        End Get
        Set(ByVal Value As String)
            _AppTemplateFolder = Value
        End Set

    End Property

    ''' <summary>
    ''' Full path of the file the config table was loaded from and that SetValue writes to. Changing
    ''' it after construction sends later saves to the new path without reloading anything.
    ''' </summary>
    Public Property AppConfigFilename() As String

        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set

    End Property


    Public Property SharedPreferences() As Boolean

        Get
            ' Only the exact stored text "TRUE" reads as True. A missing row, an empty value or
            ' any other text gives False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)

        End Get
        Set(ByVal Value As Boolean)
            ' Stores the uppercase words, so the getter recognises its own writes.
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set

    End Property

    Private _PreferenceFolder As String
    Public Property PreferenceFolder() As String
        Get
            ' The getter appends the trailing backslash to the stored field itself, so the field
            ' keeps it after the first read. CurrentDatabaseFolder appends folder names directly
            ' and relies on this separator.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder &= "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            ' A folder that cannot be created is only logged. The value is kept, so the paths
            ' built from it later still use it.
            Try
                If Not Gallanex.Common.Utilities.Computer.FolderExists(_PreferenceFolder) Then
                    System.IO.Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Private _PreferenceFolderShared As String
    Public Property PreferenceFolderShared() As String
        Get
            ' Adds the trailing backslash the same way as PreferenceFolder. The constructor only
            ' assigns this field when a shared folder argument is given.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared &= "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, _
                   ByVal sPreferenceFolderShared As String)


        ' Passes String.Empty as the database name, which replaces the "DATABASENAME" default.
        ' CurrentDatabaseFolder then ends in an empty name segment.
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)


    End Sub
    Private _CurrentDatabaseName As String = "DATABASENAME"
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Setting the name creates its folder at once. The path comes from PreferenceFolder,
            ' so PreferenceFolder must be set before this property.
            If Not System.IO.Directory.Exists(CurrentDatabaseFolder) Then
                System.IO.Directory.CreateDirectory(CurrentDatabaseFolder)
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' With PreferenceFolder "C:\Prefs\" and name "Sales" this gives
            ' "C:\Prefs\CurrentDatabase\Sales\". The folder is created on every read that finds it
            ' missing, not only when the name is set.
            Dim sFolder As String = PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
            If Not Gallanex.Common.Utilities.Computer.FolderExists(sFolder) Then
                System.IO.Directory.CreateDirectory(sFolder)
            End If
            Return sFolder
        End Get
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, _
                   ByVal sPreferenceFolderShared As String, _
                    ByVal CurrentDatabaseName As String)


        Try

            ' Order matters here: PreferenceFolder is set first because the CurrentDatabaseName
            ' setter builds its folder path from it.
            Me.PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName

            ' AppDataFolder takes the argument as passed, without the trailing backslash that
            ' PreferenceFolder adds. The paths built below therefore depend on how the caller
            ' wrote the folder.
            AppDataFolder = sPreferenceFolder

            ' These add their own leading backslash, so "C:\Prefs" gives "C:\Prefs\Column
            ' Layouts\".
            AppLayoutFolder = AppDataFolder & "\Column Layouts\"
            AppLookupFolder = AppDataFolder & "\Lookups\"
            AppTemplateFolder = AppDataFolder & "\Templates\"
            ' The file name is appended with no separator, so sPreferenceFolder must end with
            ' "\". "C:\Prefs\" gives
            ' "C:\Prefs\Gallanex.UI.Impact.OpportunityList.v4Config.xml", while "C:\Prefs"
            ' gives "C:\PrefsGallanex.UI.Impact.OpportunityList.v4Config.xml". The other paths
            ' here add their own leading "\".
            AppConfigFilename = AppDataFolder & "Gallanex.UI.Impact.OpportunityList.v4Config.xml"


            ' The shared folder is optional. An empty argument leaves PreferenceFolderShared
            ' unassigned and creates no folder.
            If sPreferenceFolderShared <> String.Empty Then
                ' "S:\Shared" becomes "S:\Shared\Gallanex\Opportunity\".
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Opportunity\"
                If Not IO.Directory.Exists(Me.PreferenceFolderShared) Then
                    IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
                End If
            End If

            ' Layout names are stored as bare file names with no folder, unlike the full paths
            ' assigned below. "BaseLayout.Layout" matches the CurrentLayout default that
            ' CreateConfigXMlFile writes.
            xmlFileNameBaseLayout = "BaseLayout.Layout"
            xmlFileNameBaseLayoutProducts = "BaseLayoutProducts.Layout"
            xmlFileNameBaseLayoutFactory = "BaseLayout.Factory"
            xmlFileNameBaseLayoutLineItems = "BaseLayoutLineItems.Layout"
            xmlFileNameBaseLayoutLineItemsFactory = "BaseLayoutLineItems.Factory"
            xmlFileNameBaseLayoutSetProducts = "BaseLayoutSetProducts.Layout"
            xmlFileNameBaseLayoutSetProductsFactory = "BaseLayoutSetProducts.Factory"
            xmlFileNameBaseLayoutOppActivities = "BaseLayoutOppActivities.Layout"
            xmlFileNameBaseLayoutOppActivitiesFactory = "BaseLayoutOppActivities.Factory"

            ' Each of these is AppDataFolder plus a backslash and a fixed file name. The ".V4" and
            ' ".V426" parts belong to the file names themselves.
            xmlFileNameColorRules = AppDataFolder & "\ColorRules.V4.xml"
            xmlFileNameOpportunityListFilter = AppDataFolder & "\OpportunityListFilters.xml"
            xmlFileNameOpportunityStatus = AppDataFolder & "\OpportunityStatus.xml"
            xmlFileNameOpportunityProcess = AppDataFolder & "\OpportunityProcess.xml"
            xmlFileNameOpportunityDates = AppDataFolder & "\OpportunityDates.xml"
            xmlFileNameOpportunityAvailUsers = AppDataFolder & "\OpportunityAvailUsers.xml"
            xmlFileNameOpportunityProductList = AppDataFolder & "\OpportunityProductList.xml"

            xmlFileNameToolbarLayout = AppDataFolder & "\ToolbarLayouts.V4.xml"
            xmlFileNameToolbarLayoutFactory = AppDataFolder & "\ToolbarLayoutsFactory.V4.xml"

            xmlFileNameTaskOptions = AppDataFolder & "\TaskOptions.xml"
            xmlFileNameProductOptions = AppDataFolder & "\ProductOptions.xml"

            xmlFileNameOpportunityID = AppDataFolder & "\OpportunityID.xml"
            xmlFileNameLookupRules = AppDataFolder & "\LookupRules.xml"
            xmlFileNameTaskListsRules = AppDataFolder & "\OpportunityListRules.xml"

            xmlFileNamePanelLayout = AppDataFolder & "\PanelLayouts.V426.xml"
            xmlFileNamePanelLayoutFactory = AppDataFolder & "\PanelLayoutsFactory.V426.xml"

            xmlFileNamePanelLayoutOpportunity = AppDataFolder & "\PanelLayoutsOpportunity.V426.xml"
            xmlFileNamePanelLayoutOpportunityFactory = AppDataFolder & "\PanelLayoutsOpportunityFactory.V426.xml"

            xmlFileNamePowerNotes = AppDataFolder & "\PowerNotes.xml"

            'Create AppDataFolder
            '------------------------------------------------
            If Not Gallanex.Common.Utilities.Computer.FolderExists(AppDataFolder) Then
                ' The PreferenceFolder setter has already tried to create this same folder and
                ' only logged a failure. If creation fails again here, the exception skips the
                ' config load and goes to the outer handler.
                IO.Directory.CreateDirectory(AppDataFolder)
            End If

            '------------------------------------------------
            ' Load The Configuration File
            '------------------------------------------------

            If Not File.Exists(AppConfigFilename) Then
                ' A missing file is replaced by the defaults from CreateConfigXMlFile, which are
                ' written with an embedded schema.
                Me.CreateConfigXMlFile()
            End If

            With Me.oDataSetConfig
                Try
                    ' The first table in the DataSet is treated as the config table from here on.
                    .ReadXml(AppConfigFilename)
                    ' Rows.Find in GetValue and SetValue needs a primary key. SetValue saves
                    ' without a schema, so later loads infer the columns and get no key from the
                    ' file, which is why the key is set here on every load. Duplicate
                    ' PreferenceName values make this assignment throw, which sends control to the
                    ' catch below.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' Any read or key failure discards the whole file. It is deleted, rebuilt from
                    ' the defaults and read again, so every stored preference returns to its
                    ' default value.
                    File.Delete(AppConfigFilename)
                    Me.CreateConfigXMlFile()
                    ' Reset clears the tables and schema left by the failed read, so the second
                    ' ReadXml starts from an empty DataSet.
                    .Reset()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try

            End With

        Catch ex As Exception
            ' Errors here are logged and swallowed, so the object can still be constructed without
            ' a loaded table. GetValue then logs and returns Nothing, because the table lookup
            ' finds nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try


    End Sub

    ''' <summary>
    ''' Builds the default config table in a separate DataSet and writes it to AppConfigFilename
    ''' with the schema included, so the first read gets the column types and key. Nothing stays in
    ''' memory; the constructor reads the file back. Each PreferenceName added here must be
    ''' distinct, because the key rejects a duplicate with an exception at Rows.Add. A DataSet
    ''' compares case-insensitively by default, so names that differ only in case also count as the
    ''' same key.
    ''' </summary>
    Sub CreateConfigXMlFile()

        Dim NewColumn As DataColumn
        Dim NewRow As DataRow
        Dim NewTable As DataTable

        Dim NewDataSet As New DataSet

        ' Create new DataTable.
        NewTable = New DataTable(ConfigTableName)

        ' Create id column and add to the DataTable.
        NewColumn = New DataColumn("id", System.Type.GetType("System.Int32"))
        ' The id column numbers the rows automatically; lookups use only PreferenceName.
        NewColumn.AutoIncrement = True
        NewTable.Columns.Add(NewColumn)


        ' Create Name Columns
        NewTable.Columns.Add(New DataColumn("PreferenceName", System.Type.GetType("System.String")))


        ' Create and save the Value column
        '----------------------------------------------------------------
        NewTable.Columns.Add(New DataColumn("PreferenceValue", System.Type.GetType("System.String")))

        'Set the PreferenceName as the primary key for the table
        NewTable.PrimaryKey = New DataColumn() {NewTable.Columns("PreferenceName")}

        With NewTable

            '----------------------------------------------------------------
            ' Form Level Settings
            '----------------------------------------------------------------

            NewRow = NewTable.NewRow()
            ' Switch-style preferences are stored as the strings "TRUE" and "FALSE", the same form
            ' that SharedPreferences writes and compares against.
            NewRow("PreferenceName") = "MasterSwitch"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "SeriesSwitch"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomFormulaType"
            NewRow("PreferenceValue") = String.Empty
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "AttachCurrentContact"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "HookSwitch"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "MultithreadingSwitch"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CutOverCount.VirtualMode"
            ' Numeric settings are stored as text too; the column is String, so GetValue returns
            ' "2000" rather than a number.
            NewRow("PreferenceValue") = "2000"
            NewTable.Rows.Add(NewRow)


            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CutOverCount.RefreshProgressbar"
            NewRow("PreferenceValue") = "20"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "DefaultDueDateAdvance"
            NewRow("PreferenceValue") = "30"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "FormFloat"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "DataStore"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "EditSwitch"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "ClearListBeforeRefresh"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "AutoRefresh"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "AutoRefreshMinutes"
            NewRow("PreferenceValue") = "30"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "EditHyperLinksON"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "TagModeSwitch"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "FilterModeSwitch"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "FilterModeStyle"
            NewRow("PreferenceValue") = "PANEL"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CurrentLayout"
            ' Matches the bare name the constructor gives xmlFileNameBaseLayout.
            NewRow("PreferenceValue") = "BaseLayout.Layout"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "FieldSelectorGroupTogether"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CurrentDateRange"
            NewRow("PreferenceValue") = "0"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CurrentDateRangeStart"
            ' Now is a Date assigned to a String column, so the creation time is stored as text.
            ' Start and end hold the same instant.
            NewRow("PreferenceValue") = Now
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CurrentDateRangeEnd"
            NewRow("PreferenceValue") = Now
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "HideToolbar"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            ' Panel visibility flags: one for all panels and one for each side, all visible by
            ' default.
            NewRow("PreferenceName") = "Panels.All.Visible"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Panels.Top.Visible"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Panels.Bottom.Visible"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Panels.Left.Visible"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Panels.Right.Visible"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "PrintFitMode"
            NewRow("PreferenceValue") = "1"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "ProductFilterField"
            NewRow("PreferenceValue") = "ItemNumber"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomizeColumns.ShowContacts"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomizeColumns.ShowCompanies"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)


            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomizeColumns.ShowGroups"
            NewRow("PreferenceValue") = "FALSE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "PullProductFields"
            NewRow("PreferenceValue") = "TRUE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "DisplayProductFields"
            NewRow("PreferenceValue") = "Prefix"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "MaxLineItemsPerInvoice"
            NewRow("PreferenceValue") = "24"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            ' The Billto entries hold contact-table field names using the home address columns.
            ' The Shipto entries below use the business columns instead.
            NewRow("PreferenceName") = "Billto.Contact"
            NewRow("PreferenceValue") = "TBL_CONTACT.FULLNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Company"
            NewRow("PreferenceValue") = "TBL_CONTACT.COMPANYNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Address1"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_LINE1"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Address2"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_LINE2"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.City"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_CITY"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Region"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_STATE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.PostalCode"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_POSTALCODE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Country"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_COUNTRYNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.email"
            NewRow("PreferenceValue") = "TBL_CONTACT.PERSONAL_EMAIL"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Phone"
            NewRow("PreferenceValue") = "TBL_CONTACT.HOME_PHONE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Billto.Fax"
            NewRow("PreferenceValue") = "TBL_CONTACT.FAX_PHONE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Contact"
            NewRow("PreferenceValue") = "TBL_CONTACT.FULLNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Company"
            NewRow("PreferenceValue") = "TBL_CONTACT.COMPANYNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Address1"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_LINE1"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Address2"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_LINE2"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.City"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_CITY"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Region"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_STATE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.PostalCode"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_POSTALCODE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            ' This key is capitalised differently from its neighbours. Key lookups are
            ' case-insensitive under the DataSet default, so Find("Shipto.Country") still reaches
            ' this row.
            NewRow("PreferenceName") = "ShipTO.Country"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_COUNTRYNAME"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.email"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_EMAIL"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Phone"
            NewRow("PreferenceValue") = "TBL_CONTACT.BUSINESS_PHONE"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Shipto.Fax"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            ' The CustomField entries run from 9 to 16 and are all empty by default.
            NewRow("PreferenceName") = "CustomField.9"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.10"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.11"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.12"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.13"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.14"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.15"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "CustomField.16"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            ' Products.SelectedSet starts at "0". Twenty Guids rows and twenty SetName rows
            ' follow, numbered Set1 to Set20. The Guids values start empty, and each name defaults
            ' to "Bundle" followed by the same number.
            NewRow("PreferenceName") = "Products.SelectedSet"
            NewRow("PreferenceValue") = "0"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set1"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set2"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set3"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set4"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set5"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set6"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set7"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set8"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set9"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set10"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set11"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set12"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set13"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set14"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set15"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set16"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set17"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set18"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set19"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.Guids.Set20"
            NewRow("PreferenceValue") = ""
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set1"
            NewRow("PreferenceValue") = "Bundle 1"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set2"
            NewRow("PreferenceValue") = "Bundle 2"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set3"
            NewRow("PreferenceValue") = "Bundle 3"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set4"
            NewRow("PreferenceValue") = "Bundle 4"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set5"
            NewRow("PreferenceValue") = "Bundle 5"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set6"
            NewRow("PreferenceValue") = "Bundle 6"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set7"
            NewRow("PreferenceValue") = "Bundle 7"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set8"
            NewRow("PreferenceValue") = "Bundle 8"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set9"
            NewRow("PreferenceValue") = "Bundle 9"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set10"
            NewRow("PreferenceValue") = "Bundle 10"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set11"
            NewRow("PreferenceValue") = "Bundle 11"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set12"
            NewRow("PreferenceValue") = "Bundle 12"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set13"
            NewRow("PreferenceValue") = "Bundle 13"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set14"
            NewRow("PreferenceValue") = "Bundle 14"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set15"
            NewRow("PreferenceValue") = "Bundle 15"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set16"
            NewRow("PreferenceValue") = "Bundle 16"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set17"
            NewRow("PreferenceValue") = "Bundle 17"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set18"
            NewRow("PreferenceValue") = "Bundle 18"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set19"
            NewRow("PreferenceValue") = "Bundle 19"
            NewTable.Rows.Add(NewRow)

            NewRow = NewTable.NewRow()
            NewRow("PreferenceName") = "Products.SetName.Set20"
            NewRow("PreferenceValue") = "Bundle 20"
            NewTable.Rows.Add(NewRow)

        End With

        ' Add the new DataTable to the NewDataSet DataSet.
        NewDataSet.Tables.Add(NewTable)
        ' WriteSchema embeds the table definition, including the key and column types, ahead of
        ' the rows. Later saves from SetValue omit it.
        NewDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ' The table is removed before the DataSet is disposed, so the file is the only result of
        ' this method.
        NewDataSet.Tables.Remove(NewTable)
        NewDataSet.Dispose()

    End Sub


    ''' <summary>
    ''' Looks a preference up by its primary key. A missing name and a null value both give
    ''' String.Empty, so an unset preference reads the same as an empty one. Nothing comes back only
    ''' after an exception, such as when the constructor failed to load the table.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String

        Try


            ' The name is trimmed before Find, so " MasterSwitch " and "MasterSwitch" reach the
            ' same row.
            Dim dr As System.Data.DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If dr Is Nothing Then
                Return String.Empty
            Else
                ' A null value, such as one left by a row added without a value, reads as empty
                ' instead of failing the String conversion.
                If dr("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return dr("PreferenceValue")
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Updates or adds one preference in memory, then rewrites the whole config file, so each call
    ''' costs a full file write. Returns the value written on success and Nothing on every failure
    ''' path.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try

            'Get the Row Based off of the Primary key which is in this case the Name
            Dim dr As System.Data.DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            'if not found lets create it
            If dr Is Nothing Then

                ' A missing name adds a new row, so SetValue can also create preferences that
                ' CreateConfigXMlFile never wrote.
                Dim r As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow()
                ' The new row stores the name trimmed, as lookups trim it.
                r("PreferenceName") = AttributeName.Trim
                r("PreferenceValue") = Value
                Me.oDataSetConfig.Tables(0).Rows.Add(r)

            Else
                'we have the primary key and now its time to change the value
                dr("PreferenceValue") = Value
            End If

            ' Polls while another process holds the file, sleeping 100 ms between checks. After
            ' the 51st sleep i reaches 51, about 5.1 seconds in, and the loop gives up. The write
            ' below runs either way, so a file still in use leads to the catch block.
            Dim i As Integer = 0

            Do Until Not Gallanex.Common.Utilities.Computer.FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                i += 1
                If i > 50 Then Exit Do
            Loop

            ' Saved in the default mode without a schema, so the next load infers the columns and
            ' the constructor sets the key again.
            Me.oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value

        Catch ex As Exception
            ' Any failure in the block above, including the lookup or the first write, waits five
            ' seconds and tries the write once more. Any change already made to the table stays in
            ' memory whether or not this write succeeds.
            Threading.Thread.Sleep(5000)
            Try
                Me.oDataSetConfig.WriteXml(AppConfigFilename)
            Catch exc As Exception
                Gallanex.Common.Utilities.LogError.Write(exc, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            ' Also reached after a successful retry, so a Nothing result does not by itself mean
            ' the file was left unwritten.
            Return Nothing
        End Try


    End Function

End Class
