''' <summary>
''' Gathers the constants, enums and Shared lookups that other projects read instead of repeating
''' path fragments, product strings and mode numbers. The folder constants are fragments meant to be
''' joined: GetPreferencePath supplies a root with no trailing separator, GallanexSupportFolder adds
''' a product folder with a backslash at both ends, and the layout folder names follow a fragment
''' that already ends in one. MovePreferencePath copies an older preference folder from the
''' documents root to the application data root when only the old one exists. The PluginMode lookups
''' are independent Select Case tables, each with a fallback. No instance state exists, and
''' Computer.isMobile is read on each call.
''' </summary>
Public Class GallanexEnumorators
    Public Const ResellerID = ""
    ''' <summary>
    ''' Both plug-in fragments start and end with a backslash. They attach to a root that lacks a
    ''' trailing separator and take a layout folder name directly: GallanexPluginFolder &amp;
    ''' GallanexGridExLayoutFolder gives "\Plugins\Gallanex Computing\_Grid Layouts\". Joined to a
    ''' root that already ends in a backslash, the result carries two separators in a row.
    ''' </summary>
    Public Const ACTPluginFolder As String = "\Plugins\"
    ''' <summary>
    ''' GallanexPluginFolder repeats ACTPluginFolder's text as a literal instead of being built from
    ''' it. Changing ACTPluginFolder therefore leaves this constant as it is, and the two must be
    ''' edited together to stay nested.
    ''' </summary>
    Public Const GallanexPluginFolder As String = "\Plugins\Gallanex Computing\"
    Public Const GallanexGridExRootTableTag As String = "TEST|"

    'This goes under ACT/Plugins/Gallanex Computing/*****
    '******but this is now code driven. So it is public so that all programs can reference these layouts.

    Public Const GallanexSupplimentalFolder As String = "\Gallanex\Toolkit\"

    'These get appended to the SupplimenttalFolder of GallanexSupplimentalFolder and GallanexPluginFolder Code. each prog cannot override just
    'the sub folder only through .ini file.
    Public Const GallanexComponentLayoutFolder As String = "_Component Layouts\"
    ''' <summary>
    ''' Layout folder names have no leading backslash because they follow a folder that already ends
    ''' in one. GallanexSupplimentalFolder &amp; GallanexChartLayoutFolder gives
    ''' "\Gallanex\Toolkit\_Chart Layouts\".
    ''' </summary>
    Public Const GallanexChartLayoutFolder As String = "_Chart Layouts\"
    ''' <summary>
    ''' The pivot, gauge, grid and dashboard names follow the rule in the chart summary: no leading
    ''' backslash and one trailing backslash. Each is a single folder level, so a file name needs no
    ''' extra separator: GallanexPivotLayoutFolder &amp; "Sales.xml" gives "_Pivot
    ''' Layouts\Sales.xml".
    ''' </summary>
    Public Const GallanexPivotLayoutFolder As String = "_Pivot Layouts\"
    Public Const GallanexGaugeLayoutFolder As String = "_Gauge Layouts\"
    Public Const GallanexGridExLayoutFolder As String = "_Grid Layouts\"
    Public Const GallanexDashboardLayoutFolder As String = "_Dashboard Layouts\"
    ''' <summary>
    ''' PROJECT_TABLE_NAME has the same text as PluginMode.ProjectImpact.ToString, "ProjectImpact".
    ''' Nothing in this class links the two, so renaming the enum member leaves the table name
    ''' unchanged.
    ''' </summary>
    Public Const PROJECT_TABLE_NAME As String = "ProjectImpact"
    Public Const PROJECT_TABLE_DESCRIPTOR As String = "Project Tacking table for Impact add-on"
    ''' <summary>
    ''' This fragment has a backslash at both ends, like GallanexSupportFolder, so it follows a root
    ''' with no trailing separator. GetPreferencePath() &amp; Deleted_Contact_File_Location would
    ''' give "&lt;AppData&gt;\Deleted Contacts\".
    ''' </summary>
    Public Const Deleted_Contact_File_Location As String = "\Deleted Contacts\"
    Public Const GoogleAPIKey As String = "YOUR_GOOGLE_API_KEY"

#Region "Enums"
    ''' <summary>
    ''' ByPassed, Runtime, Designer and LockDown have no initializers, so they take 0 to 3 in
    ''' declaration order, and the added run starts at 4. An unassigned ApplicationMode field is 0
    ''' and reads as ByPassed. Inserting or reordering among the first four changes their numbers
    ''' and the meaning of any value already stored as an integer.
    ''' </summary>
    Public Enum ApplicationMode
        ByPassed
        Runtime
        Designer
        LockDown
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        ACT = 4
        ActActive = 5
        ACTAPP = 6
        ActGoldLight = 7
        ActPlugin = 8
        ACTSelect = 9
        Analytics = 10
        ApplicationOFF = 11
        AppointmentManager = 12
        AppRuntime = 13
        Calendar = 14
        Client = 15
        CompanyMode = 16
        Component = 17
        Configuration = 18
        Contacts = 19
        DefaultView = 20
        Demo = 21
        DesignTime = 22
        Desktop = 23
        DetailView = 24
        Developer = 25
        Dialog = 26
        Entity = 27
        FormPicker = 28
        Framework = 29
        Gallanex = 30
        Group = 31
        Impact = 32
        Impact_Suite_Go = 33
        ImpactOEM = 34
        InternalEntitySelectGallanex = 35
        Live = 36
        MiniBar = 37
        MODE_ACT = 38
        MODE_READONLY = 39
        NewEntityItem = 40
        Normal = 41
        OpportunityItemForm = 42
        OutlookView = 43
        Picker = 44
        Plugin = 45
        Portable_Mode = 46
        Professional = 47
        ProjectManagement = 48
        Relationship = 49
        Review = 50
        Running = 51
        SBA = 52
        Session = 53
        StandAlone = 54
        Subscriber_Sync = 55
        TaskList = 56
        TESTEngine = 57
        Tool = 58
        ToolkitOnly = 59
        User = 60
        UserInstance = 61
        Viewer = 62
        WorkStation = 63
    End Enum
    ''' <summary>
    ''' Both is 0, so a SplitterMode that was never set reads as Both. Every member has an explicit
    ''' value, so reordering the declarations changes nothing. A new member needs a number not yet
    ''' used; 44 is the next after ViewList.
    ''' </summary>
    Public Enum SplitterMode As Integer
        Both = 0
        Details = 1
        List = 2
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        BothGrids = 3
        BothListAndForm = 4
        BothListView = 5
        BothView = 6
        BothViews = 7
        Child1 = 8
        Child2 = 9
        Close = 10
        ContainerSplit = 11
        ContentsOnly = 12
        DetailsOnly = 13
        DetailsScreen = 14
        DoubleView = 15
        DrillDown = 16
        DynamicDouble = 17
        DynamicRight = 18
        Form = 19
        FullScreen = 20
        GridExAndDetails = 21
        GridExOnly = 22
        GridOnly = 23
        GridViewOnly = 24
        Horizontal = 25
        HorizontalTabsVertical = 26
        HorizontalView = 27
        ListScreen = 28
        Lower = 29
        Main = 30
        Narrow = 31
        NormalMode = 32
        onlyshowdetail = 33
        Right = 34
        SingleClosed = 35
        SplitCommandBar = 36
        SplitScreen = 37
        Top = 38
        Upper = 39
        VerticalTabsHorizontal = 40
        ViewBoth = 41
        ViewDetails = 42
        ViewList = 43
    End Enum
    ''' <summary>
    ''' All is -1 and List is 0, so an unset ComponentStyle reads as List, not as None (4), NotSet
    ''' (26) or Unspecified (34). Code that means "no style" has to assign one of those explicitly.
    ''' Guage (18) and Gauge (3) are separate values, as are PivotGrid (28) and Pivot_Grid (27), so
    ''' a test on one spelling does not match the other.
    ''' </summary>
    Public Enum ComponentStyle As Integer
        All = -1
        List = 0
        Chart = 1
        Pivot = 2
        Gauge = 3
        None = 4
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        AllInformation = 5
        Bar = 6
        BaseGrid = 7
        Card = 8
        ChartFill = 9
        ChartOnly = 10
        Combined = 11
        [Default] = 12
        Design = 13
        Form_Form = 14
        GENERIC_LIST_004 = 15
        Grid = 16
        GridEx = 17
        Guage = 18
        Hidden = 19
        jgx1 = 20
        ListGeneric = 21
        ListOnly = 22
        ListView = 23
        MDIChild = 24
        NONE_000 = 25
        NotSet = 26
        Pivot_Grid = 27
        PivotGrid = 28
        PivotOnly = 29
        PivotTable = 30
        Reporting = 31
        StandAlone = 32
        Table = 33
        Unspecified = 34
    End Enum
    ''' <summary>
    ''' All is 0 and is the default. One member has the same name as its enum and is written
    ''' DesignModeDashboard.DesignModeDashboard, with value 8. It is unrelated to Designer (2) and
    ''' Designing (7).
    ''' </summary>
    Public Enum DesignModeDashboard As Integer
        All = 0
        Filter = 1
        Designer = 2
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Chart = 3
        CustomReports = 4
        DashboardDesigner = 5
        DateRange = 6
        Designing = 7
        DesignModeDashboard = 8
        FilterDashboard = 9
        Layout = 10
        Normal = 11
        PIVOT = 12
        GenericUser = 13
        GenerickAdminExternalSQL = 14
    End Enum
    ''' <summary>
    ''' Previous is 0 and is the default. The bracketed [Default] is 4, so it is not the value an
    ''' unset field holds; the brackets only let the keyword serve as a member name. Theme (10) and
    ''' Themes (3) are distinct, and so are PreviousContacts (9) and PREVIOUS_LOOKUPS (8).
    ''' </summary>
    Public Enum NavPanelName As Integer
        Previous = 0
        Favorites = 1
        Radius = 2
        Themes = 3
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        [Default] = 4
        FAVORITE_LOOKUPS = 5
        FavoriteContacts = 6
        GEO_LOOKUPS = 7
        PREVIOUS_LOOKUPS = 8
        PreviousContacts = 9
        Theme = 10
        THEME_LOOKUPS = 11
    End Enum
    ''' <summary>
    ''' Miles, Kilometers and NauticalMiles take 0, 1 and 2 implicitly, and Meters continues at 3.
    ''' NauticalMiles, nautical_miles and NautMiles are three separate values (2, 4 and 5), so a
    ''' Select Case on one of them does not catch the others.
    ''' </summary>
    Public Enum DistanceUnit
        Miles
        Kilometers
        NauticalMiles
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Meters = 3
        nautical_miles = 4
        NautMiles = 5
    End Enum
    ''' <summary>
    ''' AllActivities, OnlyOpenActivities and OnlyClearedActivities take 0, 1 and 2 implicitly. The
    ''' added members with similar names have their own numbers: AllActivities is 0, ACTIVITY_ALL is
    ''' 4 and All is 7. Each spelling has to be handled wherever these values are tested.
    ''' </summary>
    Public Enum ActivityStatusMode As Integer
        AllActivities
        OnlyOpenActivities
        OnlyClearedActivities
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Active = 3
        ACTIVITY_ALL = 4
        ACTIVITY_CLEARED = 5
        ACTIVITY_OPEN = 6
        All = 7
        Cleared = 8
        ClearedActivitieswithHistory = 9
        CompletedWithHistory = 10
        Open = 11
        OpenActivities = 12
        UnCompleted = 13
    End Enum
    ''' <summary>
    ''' Automatic is 0 and is the default. Each name is its own value: AlwaysON (1) and ForceON (5)
    ''' differ, and so do ALwaysOFF (2) and ForceOFF (4).
    ''' </summary>
    Public Enum VirtualMode
        Automatic = 0
        AlwaysON = 1
        ALwaysOFF = 2
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        CutOverCount = 3
        ForceOFF = 4
        ForceON = 5
        No = 6
        Preference = 7
        Switch = 8
        UseCalculation = 9
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so no member is 0. An unset DocumentType holds 0, and its ToString
    ''' returns "0" instead of a name. HTM (1) and HTML (14) are distinct values, as are PDF (2) and
    ''' the combined ExcelPDF (12) and WordPDF (18).
    ''' </summary>
    Public Enum DocumentType
        HTM = 1
        PDF = 2
        DOC = 3
        RTF = 4
        SameAsTemplate = 5
        EXCEL = 6
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Attach_PDF = 7
        Attach_Rich_Text = 8
        E_mail_PDF = 9
        E_mail_Rich_Text = 10
        Email = 11
        ExcelPDF = 12
        Fax = 13
        HTML = 14
        PowerPoint = 15
        Print = 16
        Word = 17
        WordPDF = 18
    End Enum
    ''' <summary>
    ''' EmailBody is 1 and [Open] is 5, so 0 and 4 have no name; an unset field prints as "0". The
    ''' brackets let the keyword Open serve as a member name. Open is 5, while OpenAsNewMessage (18)
    ''' and OpenFolder (19) are separate values, and Email (15) differs from EmailBody (1).
    ''' </summary>
    Public Enum DocumentAction
        EmailBody = 1
        EmailAttachment = 2
        Print = 3
        [Open] = 5
        DoNothing = 6
        Fax = 7
        SaveAs = 8
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Attach = 9
        CreateAndComplete = 10
        CreateNewActivity = 11
        E_mail_Document = 12
        E_mail_PDF = 13
        E_mail_Rich_Text = 14
        Email = 15
        EmailAttachments = 16
        None = 17
        OpenAsNewMessage = 18
        OpenFolder = 19
        Print_to_PDF = 20
        PrintStart = 21
        Reveal = 22
        ViewPDF = 23
    End Enum

    ''' <summary>
    ''' The first five members have sparse values (0, 1, 2, 9, 99). The added members continue from
    ''' 100 in steps of one up to WriteMode at 172. ACTSDK is 0 and is the default. Sql (164),
    ''' SQLConnection (165) and SQLDataBase (9) are unrelated numbers despite the shared stem.
    ''' </summary>
    Public Enum EntityDataMode As Integer
        ACTSDK = 0
        ACTOLEDB1 = 1
        ACTOLEDB2 = 2
        SQLDataBase = 9
        WebService = 99
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        aCoordinator = 100
        Act = 101
        ActDB = 102
        Actual = 103
        Add = 104
        All = 105
        Basic = 106
        Calendar = 107
        Contact = 108
        ContactMode = 109
        Copy = 110
        CurrentCustomList = 111
        Database = 112
        DataRelations = 113
        DataSetMode = 114
        DataSource = 115
        DB = 116
        DehydratedObject = 117
        Display = 118
        dtStandard = 119
        Edit = 120
        Edit_Individual_User = 121
        EntityDataExcludeDeleted = 122
        EntityFolder = 123
        External = 124
        Fields = 125
        Framework = 126
        FromCurrentToFuture = 127
        Full = 128
        Full_Select = 129
        FunctionallyRead = 130
        GetObject = 131
        History = 132
        ITEM_LIST = 133
        Layout = 134
        LinkRecordsOnly = 135
        Live = 136
        Local = 137
        Managed = 138
        Modify = 139
        MultiplesEntities = 140
        MutableEntity = 141
        New_Record = 142
        NewEntity = 143
        None = 144
        NotDeleted = 145
        OpenForDelete = 146
        PartialView = 147
        PICKLIST = 148
        PrimaryPartition = 149
        PRODUCT_SERVICE = 150
        Production = 151
        ProductService = 152
        PushNew = 153
        ReadFresh = 154
        refreshDB = 155
        RO = 156
        RunTime = 157
        Search = 158
        SearchColectionMode = 159
        SelectDS = 160
        Separate = 161
        ShowAllData = 162
        SingleEntityMode = 163
        Sql = 164
        SQLConnection = 165
        Standard = 166
        Synchronous = 167
        UnAttach = 168
        UnknownEntities = 169
        View = 170
        Write = 171
        WriteMode = 172
    End Enum
    ''' <summary>
    ''' ANSI92 is 0 and is the default. ANSI92 (0), SQL92 (4) and SQL_92 (5) are three values, so
    ''' code comparing against one spelling does not match the other two.
    ''' </summary>
    Public Enum EntitySQLStandard As Integer
        ANSI92 = 0
        ANSI99 = 1
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        ANSI = 2
        JOIN = 3
        SQL92 = 4
        SQL_92 = 5
        Standard = 6
        TSQL = 7
    End Enum
    ''' <summary>
    ''' No member is 0, so a ParentEntity that was never assigned holds 0 and prints "0". The values
    ''' from 16 up rise by 16, from AccountManager at 16 to Undefined at 464. None is 288, not zero,
    ''' so a zero check and a None check test different things.
    ''' </summary>
    Public Enum ParentEntity As Integer
        ' The vbcpe_ names are the same flags under the names the detail-tab check reads. Mono names
        ' a value by the member its binary search meets in declaration order (the second of each
        ' pair for 1, 2, 4, the first for 8), so this order keeps ToString on the plain names.
        vbcpe_Contact = Contact
        Contact = 1
        vbcpe_Group = Group
        Group = 2
        vbcpe_Company = Company
        Company = 4
        Opportunity = 8
        vbcpe_Opportunity = Opportunity
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        AccountManager = 16
        ACT_Activity = 32
        Activity = 48
        Activity_Detail = 64
        Attendees = 80
        Companies = 96
        CompanyGroup = 112
        Contacts = 128
        DetailGroup = 144
        Division = 160
        Document = 176
        Employee = 192
        Groups = 208
        History = 224
        Item = 240
        Location = 256
        Name = 272
        None = 288
        NoParent = 304
        Opportunities = 320
        OpportunityProduct = 336
        OpprotunityProduct = 352
        Product = 368
        ProductGroup = 384
        Project = 400
        Records = 416
        RelationshipGroup = 432
        TBL_Activity = 448
        Undefined = 464
    End Enum

    ''' <summary>
    ''' Custom is 0 and is the default. No member has the value 4 or 290, so casting either one
    ''' gives an unnamed value whose ToString is the digits. SubGrid is the only alias, sharing 297
    ''' with TabMode.
    ''' </summary>
    Public Enum EntityViewMode As Integer
        Custom = 0
        Calendar = 1
        DetailsView = 2
        ListView = 3
        OutLookControl = 5
        StandAlone = 6
        ListAlone = 7
        PickList = 8
        Design = 9
        Project = 10
        Component = 11
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Activities = 12
        ActivitiesAppointment = 13
        ActivitiesByCompany = 14
        ActivitiesByContact = 15
        ActivitiesByKonkat = 16
        ActivitiesByProject = 17
        ActivitiesList = 18
        ActivitiesMeeting = 19
        Activity = 20
        Activity_TaskList_View = 21
        ActivityActivityNew = 22
        ActivityAlarmed = 23
        ActivityBasic = 24
        ActivityDashboard = 25
        ActivityDetailCalendar = 26
        ActivityNoteNew = 27
        ActivityPanel = 28
        ActivitySearch = 29
        ActivitySelection = 30
        ActivitySeries = 31
        ActivityUnScheduled = 32
        ActivityView = 33
        ACTnextDataGrid = 34
        Add = 35
        AddItem = 36
        Advanced = 37
        AdvancedLookup = 38
        All = 39
        AllActivities = 40
        AllItemsOwnedByPartyInRole = 41
        ALLNOTES = 42
        AllOpportunities = 43
        AllTabs = 44
        AllTasksDefault = 45
        ArrayList = 46
        As_Current = 47
        Avatar_Slide = 48
        Badged_Grid = 49
        BaseForm = 50
        Both = 51
        Browse = 52
        ByEntity = 53
        ByFilter = 54
        ByFolder = 55
        ByTime = 56
        ByType = 57
        CalendarEvents = 58
        CalendarManager = 59
        CalendarPlusLicense = 60
        CalendarTypeSchedule = 61
        CalendarTypeWeek = 62
        CalendarView = 63
        CalendarViewDay_NewForm = 64
        CalendarViewWeek_NewForm = 65
        CarryOverObject = 66
        CHORDS = 67
        Classic = 68
        ClearList = 69
        CommonAccountsCRM = 70
        CommonComponentView = 71
        CommonContactPicker = 72
        CommonListView = 73
        Companies = 74
        Company_Activities = 75
        CompanyGroupView = 76
        CompanyView = 77
        ComparitiveGrid = 78
        ComponentList = 79
        ComponentSideBar = 80
        ComponentView = 81
        Conflicts = 82
        ContactOpportunity = 83
        ContactOpportunityView = 84
        ContactPicker = 85
        Contacts = 86
        Contacts_and_Companies = 87
        ContactSelection = 88
        ContactsOpportunities = 89
        COTCalendar = 90
        Create = 91
        CustomEntity = 92
        CustomEntityScheduler = 93
        CustomList = 94
        CustomSearch = 95
        CustomTabView = 96
        CustomView = 97
        CustomViews = 98
        dash_tl_Callback = 99
        Dashboard = 100
        DashboardVersion = 101
        Data_View = 102
        DateSearch = 103
        [Default] = 104
        DefaultPageLoad = 105
        DefaultView = 106
        Detached = 107
        Detail = 108
        Detailed = 109
        Details = 110
        Details_View = 111
        DetailView = 112
        DrillDown = 113
        DURKA_ENTITY_OPPORTUNITIES_ALL = 114
        DURKA_ENTITY_OPPORTUNITIES_CONTACT = 115
        Edit = 116
        EditItem = 117
        EditMode = 118
        EditRecord = 119
        EmailContactsOpportunities = 120
        EmbeddedGrid = 121
        EmbededView = 122
        Entity = 123
        EntityActivities_CalendarMonth = 124
        EntityActivities_CalendarWeek = 125
        EntityPicker = 126
        EntitySelect = 127
        EntityTabCopy = 128
        EntityView = 129
        EnumActivityAllGrid = 130
        EnumActivityMyGrid = 131
        eOpportunityProductLine = 132
        eSuccessors = 133
        EventsDays = 134
        Explorer_BaseOnly = 135
        ExtendedAddOn_Form = 136
        ExtendedAddOn_Simple = 137
        ExtendedEntity = 138
        ExtMgrIa = 139
        ExtMgrSa = 140
        Favourite = 141
        FilteredBy = 142
        FilterView = 143
        FirstSteps = 144
        Form = 145
        FormNoteSmartNotes = 146
        fromSearch = 147
        Full = 148
        FullEntityView = 149
        FullForm = 150
        FullSearch = 151
        FullWindow = 152
        GallanexCustomer = 153
        Gantt = 154
        GanttChart = 155
        Generic_View_by_TableName = 156
        GenericForm = 157
        Grid = 158
        Grid_Single_Tab = 159
        Grid_View = 160
        GridEX = 161
        Gridview = 162
        GroupDetail = 163
        GroupedNewsfeed = 164
        GroupView = 165
        HelpDesk = 166
        Hourly = 167
        I_ListDetails = 168
        I_ListDetailsImpactsOnly = 169
        I_ListOnly = 170
        I_WorkBench = 171
        ImpactCalendar = 172
        ImpactCustom = 173
        IndividualEntity = 174
        InteractionsByActivityDate = 175
        InteractionsByActivityDateTime = 176
        Invalid = 177
        InViewLayout = 178
        Item = 179
        Kanban = 180
        LibraryDoctor = 181
        LibraryPatients = 182
        List = 183
        List_View = 184
        ListDetails = 185
        ListHistory = 186
        ListMode = 187
        Lists = 188
        ListView_Live = 189
        ListView_ReadOnly = 190
        Lookup = 191
        Main = 192
        MashedUp = 193
        Master = 194
        MasterActivityPanel = 195
        Math = 196
        Minimal = 197
        Minimized = 198
        Modal = 199
        ModuleWorkContactView = 200
        moList = 201
        MultiDimensionalFramework = 202
        Multiple = 203
        MultiSelect = 204
        My_LibraryRecords = 205
        My_Lists = 206
        MyPlusTeamView = 207
        MyPlusView = 208
        MyPrimaryProject = 209
        MyRecord = 210
        MyReports = 211
        MySecondaryProject = 212
        NavigationAndValidation = 213
        Network = 214
        NextList = 215
        NextPrevious = 216
        None = 217
        Normal = 218
        NotInitialized = 219
        oActDetailView = 220
        OneAndOnly = 221
        Open = 222
        OpenToViewMode = 223
        OpportunityByWeek = 224
        Page = 225
        Pane = 226
        PersonalCalendars = 227
        PhantomViews = 228
        Picker = 229
        PickerWindow = 230
        PicklistMode = 231
        PivotGRID = 232
        Plan = 233
        PoductionPassManager = 234
        Preview = 235
        Print = 236
        Privacy = 237
        PrivacyWaiting = 238
        PRJ_View_Relations = 239
        PRJ_View_Relations_Create_DefaultView = 240
        Profile = 241
        ProjectDetailCalendar = 242
        ProjectEntity = 243
        ProjectTasks = 244
        ProjectTimeLine = 245
        Quick = 246
        Read_Only = 247
        [ReadOnly] = 248
        RecordSelect = 249
        RegardingLink = 250
        RelatedItems = 251
        RelationEntity = 252
        Render = 253
        Replicated = 254
        ReportDesigner = 255
        Reports = 256
        Reschedule = 257
        Results = 258
        ResultsView = 259
        Review_Rules = 260
        RibbonView = 261
        Schedule = 262
        Schedule_Mature = 263
        Schedule_Young = 264
        Scheduler = 265
        Search = 266
        Search_Advanced = 267
        Search_Advanced_Define = 268
        Search_AdvancedDialog = 269
        Search_Run = 270
        [Select] = 271
        SelectedView = 272
        SelectMode = 273
        SelectWithButtons = 274
        ShowGroupFilterValues = 275
        ShowRecord = 276
        [Single] = 277
        SingleEntityByID = 278
        SingleView = 279
        SmartView = 280
        SplitAbleView = 281
        Standalone_View = 282
        Standard = 283
        SubComponentList = 284
        SubEntity = 285
        SubEntityItemEditFromParent = 286
        SubEntityListMode = 287
        SubEntityListTimeline = 288
        SubEntityListViewer = 289
        SubView = 291
        Summary = 292
        System = 293
        Tab = 294
        TabbedActivity = 295
        TabColumnProject = 296
        TabMode = 297
        ' The custom table's detail tab (usrTabControlGeneric) lists in tab mode; declared after it, Mono names 297 TabMode.
        SubGrid = TabMode
        tabProject = 298
        TabularView = 299
        TabView = 300
        Taskbar = 301
        TaskList = 302
        TaskList_Memory = 303
        TaskListPlusLicense = 304
        TeamCalendars = 305
        Tempest = 306
        TerritoryView = 307
        Timeless = 308
        Timeline_Horizontal = 309
        TimelineList = 310
        TimelineView = 311
        tlpCalendarEventsToDo_previousEvents = 312
        tlpCalendarEventsToDo_upcomingEvents = 313
        tlpTaskList = 314
        Toolkit_Activity = 315
        Toolkit_Component = 316
        Toolkit_OutOfContext_ListNA = 317
        Toolkit_PrimaryPrimary = 318
        TypeXDateView = 319
        Unknow = 320
        Unknown = 321
        Update = 322
        User = 323
        UserDefined = 324
        UserXDateView = 325
        usrViewSideBySide = 326
        View = 327
        VIEW1 = 328
        VIEW2 = 329
        View_Activity_List_Form = 330
        View_Calendar = 331
        View_DashBoard = 332
        View_detail = 333
        View_Entity_Dialog = 334
        View_full = 335
        View_InternalReports = 336
        View_Page_Entity_Form = 337
        View_quick = 338
        View_Search = 339
        View_task_List_Form = 340
        ViewActivities = 341
        ViewAndLink = 342
        ViewBoth = 343
        ViewChart = 344
        ViewContact = 345
        ViewContinuous = 346
        ViewDashBoard = 347
        ViewFieldsEditMode = 348
        ViewListArray = 349
        ViewListCalendar = 350
        ViewListDefault = 351
        ViewOnly = 352
        ViewOnlyTable = 353
        ViewPivot = 354
        ViewPopup = 355
        ViewTab = 356
        ViewUniqueRecord = 357
        Window = 358
        WorkBook = 359
        Write_Layout = 360
        zoomgoogle = 361
    End Enum

    ''' <summary>
    ''' None is 0 and is the default. Project is 16. The added members run from _Default_ at 32 in
    ''' steps of 32, jump from User (5344) to View_Content_Company (5504), and end with UseParentTab
    ''' at 5856. The names say nothing about the numbers: ZERO is 5824 and NULL is 3552, while None
    ''' alone is 0.
    ''' </summary>
    Public Enum EntityTabMode As Integer
        None = 0
        ' The vbctm_ names are the detail tabs' parents under the names the main plug-in passes; in
        ' this order Mono still names 1, 2, 4 and 8 by the plain members.
        Contact = 1
        vbctm_ContactDetail = Contact
        vbctm_GroupDetail = Group
        Group = 2
        Company = 4
        vbctm_CompanyDetail = Company
        Opportunity = 8
        vbctm_OpportunityDetail = Opportunity
        Project = 16
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        _Default_ = 32
        Accounts = 64
        Activities = 96
        Activity = 128
        ActivityDefinition = 160
        Add = 192
        Alarms = 224
        All = 256
        AllDataTabs = 288
        AllItems = 320
        AllRecords = 352
        AllTabs = 384
        Array = 416
        ASSOCIATE_TAB = 448
        BaseInfo = 480
        BiDirectional = 512
        BoxEntityTab = 544
        Calendar = 576
        Cases = 608
        CDTorSDT = 640
        Columns = 672
        Companies = 704
        CompaniesMode = 736
        Company_Companies = 768
        Company_Tab = 800
        CompanyDetails = 832
        CompanyInfo = 864
        CompanyList = 896
        Companys = 928
        CompanyTab = 960
        CompanyView = 992
        Contact_Contacts = 1024
        Contact_Tab = 1056
        ContactDetails = 1088
        ContactList = 1120
        ContactOpportunities = 1152
        Contacts = 1184
        ContactsMode = 1216
        ContactsView = 1248
        ContactTab = 1280
        ContactView = 1312
        Current = 1344
        CurrentCompany = 1376
        CurrentContact = 1408
        CurrentGroup = 1440
        CurrentOpportunity = 1472
        CustomEntity = 1504
        CustomTable = 1536
        Dashboard = 1568
        DataEntry = 1600
        Detail = 1632
        Details = 1664
        DetailView = 1696
        Edit = 1728
        Email = 1760
        Embedded = 1792
        EnableTabs = 1824
        Entity = 1856
        EntityCompanyList = 1888
        EntityContactList = 1920
        EntityGroupList = 1952
        EntityOpportunityList = 1984
        FindContactsForEmail = 2016
        For_Company = 2048
        For_Contact = 2080
        For_Group = 2112
        For_Opportunity = 2144
        GallanexEntityMode = 2176
        General = 2208
        Grid = 2240
        Group_Contacts = 2272
        Group_Groups = 2304
        Group_Tab = 2336
        GroupDetails = 2368
        GroupMembers = 2400
        Groups = 2432
        GroupsList = 2464
        GroupsMode = 2496
        GroupsView = 2528
        GroupTab = 2560
        GroupView = 2592
        Hidden = 2624
        HISTORIES_008 = 2656
        Home = 2688
        HorizontalEntityNoPanels = 2720
        I_Companies = 2752
        I_Contacts = 2784
        I_Groups = 2816
        I_Histories = 2848
        I_Opportunities = 2880
        Layout = 2912
        Linked = 2944
        List = 2976
        LIST_001 = 3008
        LIST_002 = 3040
        LIST_004 = 3072
        ListView = 3104
        Main = 3136
        Membership = 3168
        Metrics = 3200
        Minimal = 3232
        Myself = 3264
        NewItem = 3296
        Normal = 3328
        Normal_CustomSubEntity = 3360
        NoTab = 3392
        NoTabs = 3424
        Note = 3456
        NotInitialized = 3488
        NotUsed = 3520
        NULL = 3552
        OneVertical = 3584
        Open = 3616
        OpenToOverview = 3648
        Opportunities = 3680
        OpportunitiesMode = 3712
        OpportunitiesView = 3744
        Opportunity_Tab = 3776
        OpportunityActivities = 3808
        OpportunityDetails = 3840
        OpportunityList = 3872
        OpportunityProductTab = 3904
        OpportunityTab = 3936
        OpportunityView = 3968
        PARENT = 4000
        PARENT_TAB_COMPANY = 4032
        PARENT_TAB_CONTEXT = 4064
        PARENT_TAB_GROUP = 4096
        PARENT_TAB_OPPORTUNITY = 4128
        People = 4160
        Personal = 4192
        Plugin = 4224
        Primary = 4256
        Products = 4288
        Relating_to_Company = 4320
        Relating_to_Group = 4352
        Relating_to_Opportunity = 4384
        Report = 4416
        RolledUpResults = 4448
        Settings = 4480
        ShowFor = 4512
        ShowPrimaryTabsOnly = 4544
        ShowRecordTab = 4576
        [Single] = 4608
        SingleEntity = 4640
        SingleTab = 4672
        SingleView = 4704
        standalone = 4736
        Standard = 4768
        SubEditForm = 4800
        SubEntityList = 4832
        SystemSingleTab = 4864
        Tab = 4896
        Tab_Specific = 4928
        TabAll = 4960
        Tabbed = 4992
        TabDetailsCompany = 5024
        TabDetailsContact = 5056
        TabDetailsGroup = 5088
        Tabs = 5120
        TabViews = 5152
        TaskTypes = 5184
        Territory = 5216
        ThreeTabsNone = 5248
        tpTabsInDialog = 5280
        Unknown = 5312
        User = 5344
        View_Content_Company = 5504
        View_Content_Contact = 5536
        View_Content_Groups = 5568
        View_Content_Opportunity = 5600
        View_Content_User = 5632
        xxxx = 5664
        zactCompany = 5696
        zactContact = 5728
        zactGroups = 5760
        zactOpportunity = 5792
        ZERO = 5824
        ' Used by Dashboards.v4's chart and pivot components (a new value, as above).
        UseParentTab = 5856
    End Enum


    ''' <summary>
    ''' Contact, Company, Group and Opportunity have no initializers and take 0 to 3, so ACT starts
    ''' at 4 and Custom closes the list at 24. Contact (0) is the default. ContactMode (7) and
    ''' Contacts (8) are separate values from Contact.
    ''' </summary>
    Public Enum ACTParentEntityMode
        Contact
        Company
        Group
        Opportunity
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        ACT = 4
        Companies = 5
        CompanyMode = 6
        ContactMode = 7
        Contacts = 8
        Custom_Activities = 9
        DetailGroup = 10
        GroupMode = 11
        Ignore = 12
        Leads = 13
        None = 14
        Normal = 15
        Opportunities = 16
        OpportunityMode = 17
        ParentEntityNormal = 18
        ShowDataFromAllParents = 19
        STANDALONE = 20
        Unknown = 21
        UseGroupParent = 22
        UseRecordParent = 23
        Custom = 24
    End Enum

    ''' <summary>
    ''' The members are not declared in value order. Sorted, they run VerticalLeft 0, DiaganolTop
    ''' 45, HorizontalTop 90, VerticalRight 135, DiaganolBottom 180 and HorizontalBottom 270, with
    ''' Solid at -1. An unset field reads as VerticalLeft, not Solid.
    ''' </summary>
    Public Enum GradientModes
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 180
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 135
    End Enum
    ''' <summary>
    ''' TabAbout to TabAutomation take 0 to 12 implicitly; for example, TabGeoCoding is 10. About
    ''' continues at 13 and is a different value from TabAbout (0). Inserting a member among the
    ''' first thirteen shifts every later implicit number.
    ''' </summary>
    Public Enum TabPageIndex
        TabAbout
        TabTables
        TabActivities
        TabHistory
        TabTabIndicator
        TabSmartNotes
        TabMath
        TabOther
        TabUndelete
        TabSolutions
        TabGeoCoding
        TabEnhance
        TabAutomation
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        About = 13
        Information = 14
    End Enum
    Public Enum HostApplicationType
        SideKick
        ACTApplication
        ACTDashBoard
        ACTOutLook = 2
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        AccelaView = 3
        ACT = 4
        ACT_UI_Application = 5
        ACTExtended = 6
        ACTnext = 7
        ACTV5 = 8
        ACTWindows = 9
        Anonymous = 10
        Application = 11
        ApplicationAddin = 12
        BaseComponent = 13
        BasicApp = 14
        Contact = 15
        CRM = 16
        CustomEntity = 17
        CUSTOMERPORTAL = 18
        DashboardControl = 19
        Desktop = 20
        Dialog = 21
        Dynamic_Dashboard = 22
        Facade = 23
        FormLayoutCustom = 24
        Framework = 25
        Gallanex_Common_DatabaseReports = 26
        GallanexProduct = 27
        Host = 28
        HR = 29
        I_ActApplications = 30
        I_WinForms = 31
        IAPP = 32
        IContact = 33
        Impact = 34
        IMPACT_001 = 35
        ImpactforACT = 36
        ImpactSuite = 37
        Layout = 38
        Mail = 39
        MainAct = 40
        MasterView = 41
        None = 42
        PlugIn = 43
        Relate = 44
        SalesManager = 45
        ShellApp = 46
        Standalone = 47
        Task = 48
        ucpro = 49
        Unknown = 50
        WinDesktop = 51
        Windows = 52
        WindowsCWF = 53
        WinForms = 54
        WordOutlook = 55
        ' Used by Dashboards.v4's chart and pivot components (a new value, as above).
        TBS = 56
    End Enum
    ''' <summary>
    ''' SMTP is 0, so an unset EmailClient reads as SMTP.
    ''' </summary>
    Public Enum EmailClient
        SMTP = 0
        OutLook = 1
    End Enum
    ''' <summary>
    ''' Project is 0 and is the default. The added plural names are separate values from the
    ''' singular ones: Chart is 4 and Charts is 8, Project is 0 and Projects is 17, View is 1 and
    ''' Views is 22.
    ''' </summary>
    Public Enum TemplateType
        Project = 0
        View = 1
        Table = 2
        Repx = 3
        Chart = 4
        Pivot = 5
        Free = 6
        ThirdParty = 7
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        Charts = 8
        ContactSheets = 9
        Customisation = 10
        Dashboards = 11
        FindResults = 12
        GroupLayout = 13
        HTMLs = 14
        Layout = 15
        Lists = 16
        Projects = 17
        Report = 18
        SalesProcess = 19
        Solution = 20
        Spreadsheets = 21
        Views = 22
    End Enum
    ''' <summary>
    ''' Desktop is 0, so an unset MobileMode reads as Desktop.
    ''' </summary>
    Public Enum MobileMode
        Desktop = 0
        Mobile = 1
        Tablet = 2
    End Enum
    ''' <summary>
    ''' Opened is 1, so nothing is named 0, and an unset field prints "0". The values run from 1 to
    ''' 7 with no gaps.
    ''' </summary>
    Public Enum EmailTypeAutomate As Integer
        Opened = 1
        Bounced = 2
        OutOfOffice = 3
        Invalid = 4
        Unsubscribed = 5
        Newsubscribed = 6
        PageHits = 7
    End Enum
    ''' <summary>
    ''' Unknown is -1 and PC is 0, so an unset SessionType reads as PC, not Unknown. None (11) and
    ''' Unknown (-1) are also distinct, and Local closes the list at 23.
    ''' </summary>
    Public Enum SessionType
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        ActiveDesktop = 3
        CitrixTerminalAdmin = 4
        CitrixTerminalUser = 5
        Console = 6
        DEFAULT_000 = 7
        ICA = 8
        Live = 9
        LTS = 10
        None = 11
        RDP = 12
        ScreenCast = 13
        Server = 14
        Standard = 15
        TerminalAppRemote = 16
        TerminalServices = 17
        TrialUser = 18
        TSICA = 19
        TSRDP = 20
        Web = 21
        WorkStation = 22
        Local = 23
    End Enum

    ''' <summary>
    ''' Prefixes of the product grids' column keys (prefix, a space, the field name); the grid
    ''' functions and the designers tell the columns apart by them ("PRODUCT_SERVICE ",
    ''' "OPPORTUNITYPRODUCT ", "OPPORTUNITY ").
    ''' </summary>
    Public Class gridExSubentityPrefix
        ''' <summary>
        ''' The constants have no trailing space, so the caller adds the space the summary
        ''' describes. For example, Productsvc &amp; " " &amp; ReservedFieldNames.Price gives
        ''' "PRODUCT_SERVICE Price".
        ''' </summary>
        Public Const Productsvc As String = "PRODUCT_SERVICE"
        Public Const ProductSubentity As String = "OPPORTUNITYPRODUCT"
        Public Const Opportunity As String = "OPPORTUNITY"
    End Class

    ''' <summary>
    ''' Field names of the product rows that the product grids name their fixed columns by: the
    ''' column names of the product rows (Opportunities' PopulateProductRowGridEx) and of the
    ''' opportunity list ("OPPORTUNITY OPPORTUNITY_NAME").
    ''' </summary>
    Public Class ReservedFieldNames
        ''' <summary>
        ''' Some constant names differ from their values: Opportunity_id holds "OpportunityID" and
        ''' Item holds "ItemNumber". The item column key is therefore "OPPORTUNITYPRODUCT
        ''' ItemNumber". Opportunity_Name is the only upper-case value, and Subtotal holds
        ''' "SubTotal" with a capital T.
        ''' </summary>
        Public Const ID As String = "ID"
        Public Const CreateDate As String = "CreateDate"
        Public Const EditDate As String = "EditDate"
        Public Const Opportunity_id As String = "OpportunityID"
        Public Const Opportunity_Name As String = "OPPORTUNITY_NAME"
        Public Const Type As String = "Type"
        Public Const Name As String = "Name"
        Public Const Item As String = "ItemNumber"
        Public Const Price As String = "Price"
        Public Const Quantity As String = "Quantity"
        Public Const Discount As String = "Discount"
        Public Const AdjustedPrice As String = "AdjustedPrice"
        Public Const Cost As String = "Cost"
        Public Const Subtotal As String = "SubTotal"
    End Class

    ''' <summary>
    ''' What a field is to the math functions (the codes of Math's Get*FieldCalculationType):
    ''' 1 in an active formula, 0 the result of one, -9 / -8 in an inactive formula / result, -1 none.
    ''' </summary>
    Public Enum MathFunctionCalc As Integer
        ''' <summary>
        ''' Resultfield is 0, so an unset MathFunctionCalc reads as a result field, not as
        ''' NotACalculationField (-1).
        ''' </summary>
        NotACalculationField = -1
        Resultfield = 0
        MathFormula = 1
        Validation = -8
        MathFunctionDoesNotExist = -9
    End Enum

    ''' <summary>
    ''' The same codes under the names the edit forms use.
    ''' </summary>
    Public Enum FieldCalculationType As Integer
        ''' <summary>
        ''' ResultOfCalculation and MathResults share 0, and Formula and MathFormula share 1. A cast
        ''' from MathFunctionCalc keeps the number, and either name of a pair tests equal to it.
        ''' This enum names no -8, so MathFunctionCalc.Validation cast to it gives a value whose
        ''' ToString is "-8".
        ''' </summary>
        NonMathField = -1
        ResultOfCalculation = 0
        MathResults = 0
        Formula = 1
        MathFormula = 1
        PartOfMathFunction = -9
    End Enum

    ''' <summary>
    ''' Impact and ImpactLite hold the same string, so a lookup by plug-in name cannot tell them
    ''' apart. Every value except ToolkitSmartNotes is a dotted name ending in ".v12".
    ''' ToolkitSmartNotes is a plain title equal to ProductNames.ToolkitSmartNotes.
    ''' </summary>
    Public Class PluginNames
        Public Const Impact As String = "Gallanex.UI.Impact.v12"
        Public Const ImpactLite As String = "Gallanex.UI.Impact.v12"
        Public Const Automate As String = "Gallanex.UI.Automate.v12"
        Public Const NavBar As String = "Gallanex.UI.Impact.NavBar.v12"
        Public Const Calendar As String = "Gallanex.UI.Impact.Calendar.v12"
        Public Const CompanyList As String = "Gallanex.UI.Impact.CompanyList.v12"
        Public Const ContactList As String = "Gallanex.UI.Impact.ContactList.v12"
        Public Const DashBoard As String = "Gallanex.UI.Impact.DashBoard.v12"
        Public Const GroupList As String = "Gallanex.UI.Impact.GroupList.v12"
        Public Const HistoryList As String = "Gallanex.UI.Impact.HistoryList.v12"
        Public Const NotesList As String = "Gallanex.UI.Impact.NotesList.v12"
        Public Const OpportunityList As String = "Gallanex.UI.Impact.OpportunityList.v12"
        Public Const RelationsList As String = "Gallanex.UI.Impact.RelationsList.v12"
        Public Const ReportDesigner As String = "Gallanex.UI.Impact.Reports.v12"
        Public Const QueryDesigner As String = "Gallanex.UI.Impact.Query.v12"
        Public Const Tables As String = "Gallanex.UI.Impact.Tables.v12"
        Public Const TaskList As String = "Gallanex.UI.Impact.TaskList.v12"
        Public Const Activities As String = "Gallanex.UI.Impact.Activities.v12"
        Public Const ReportsRuntime As String = "Gallanex.UI.Impact.ReportsRuntime.v12"
        Public Const TablesRuntime As String = "Gallanex.UI.Impact.TablesRuntime.v12"
        Public Const Contact As String = "Gallanex.UI.Impact.Contact.v12"
        Public Const Group As String = "Gallanex.UI.Impact.Group.v12"
        Public Const Company As String = "Gallanex.UI.Impact.Company.v12"
        Public Const Opportunity As String = "Gallanex.UI.Impact.Opportunity.v12"
        Public Const SideKick As String = "Gallanex.UI.SideKick.v12"
        Public Const StandAlone As String = "Gallanex.UI.Custom.v12"
        Public Const WordAddin As String = "Gallanex.Word.Addon.v12"
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes" 'Important keeps the prefernces from V9
        Public Const SmartNotes As String = "Gallanex.UI.SmartNotes.v12"
        Public Const Exporter As String = "Gallanex.UI.Exporter.v12"
        Public Const Undelete As String = "Gallanex.UI.Undelete.v12"
        Public Const CommonViews As String = "Gallanex.Common.Views.v12"
        Public Const CodeEditor As String = "Gallanex.Common.CodeEditor.v12"
        Public Const HistoryButtons As String = "Gallanex.Custom.HistoryButtons.v12"
        Public Const TimeLineEx As String = "Gallanex.UI.TimelineEx.v12"
    End Class

    ''' <summary>
    ''' GetProductName reads these display names. ProjectImpact and PULSE hold the same text, and
    ''' GetProductName answers TablesWeb with Tables, so one name can stand for more than one mode.
    ''' Components, SolutionsInstaller, TabIndicator and the entries after it have no PluginNames
    ''' counterpart.
    ''' </summary>
    Public Class ProductNames
        ''' <summary>
        ''' Impact and ImpactLite differ here ("Impact Suite" and "Impact"), while their PluginNames
        ''' values are equal. The product name is therefore the text that tells the two apart.
        ''' </summary>
        Public Const Impact As String = "Impact Suite"
        Public Const ImpactLite As String = "Impact"
        Public Const Automate As String = "Impact Automation"
        Public Const ReportDesigner As String = "Impact Report Designer"
        Public Const QueryDesigner As String = "Impact Query Designer"
        Public Const NavBar As String = "I-Navigation"
        Public Const Calendar As String = "I-Calendar"
        Public Const Components As String = "I-Components"
        Public Const CompanyList As String = "I-Company"
        Public Const ContactList As String = "I-Contact"
        Public Const DashBoard As String = "I-Dashboard"
        Public Const GroupList As String = "I-Group"
        Public Const HistoryList As String = "I-History"
        Public Const NotesList As String = "I-Notes"
        Public Const OpportunityList As String = "I-Opportunity "
        Public Const RelationsList As String = "I-Relations"
        Public Const Tables As String = "Impact Tables"
        Public Const TaskList As String = "I-Tasks/Activities"
        Public Const Activities As String = "I-Activities"
        Public Const SolutionsInstaller As String = "Impact Solutions"
        Public Const ReportsRuntime As String = "I-Report Runner"
        Public Const TablesRuntime As String = "I-Tables"
        Public Const Contact As String = "I-Contact Plus"
        Public Const Group As String = "I-Group Plus"
        Public Const Company As String = "I-Company Plus"
        Public Const Opportunity As String = "I-Opportunity Plus"
        Public Const SideKick As String = "SideKick -"
        Public Const StandAlone As String = "Gallanex Impact StandAlone"
        Public Const WordAddin As String = "Gallanex Impact Word Add-on"
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        Public Const SmartNotes As String = "Smart Notes"
        Public Const ProjectImpact As String = "Impact Pulse"
        Public Const TabIndicator As String = "Tab Indicators by Gallanex"
        Public Const Exporter As String = "ACT Exporter"
        Public Const Undelete As String = "ACT Undelete"
        Public Const CommonViews As String = "I-Common Views DLL 2011"
        Public Const CodeEditor As String = "I-Code Editor 2011"
        Public Const HistoryButtons As String = "History Buttons for Act!"
        Public Const TimeLineEx As String = "Timeline Plus for Act!"
        Public Const DymoLabel As String = "Dymo Labels for Act!"
        Public Const PBX As String = "Phone PBX for Act!"
        Public Const AI As String = "Impact Studio"
        Public Const AIR As String = "Impact AI Research"

        Public Const PULSE As String = "Impact Pulse"

    End Class

    ''' <summary>
    ''' For Impact, SideKick and SmartNotes, the value equals the PluginNames entry without its
    ''' ".v12" ending. The rest use other stems, such as Gallanex.Views. and Gallanex.Common., so
    ''' these folder names cannot be derived from plug-in names. ProjectImpact maps to
    ''' "Gallanex.UI.Pulse".
    ''' </summary>
    Public Class PreferenceFolderNames
        Public Const Impact As String = "Gallanex.UI.Impact"
        Public Const DashBoard As String = "Gallanex.Views.DashBoard"
        Public Const ContactDetails As String = "Gallanex.Views.ContactDetails"
        Public Const ContactList As String = "Gallanex.Views.ContactList"
        Public Const Group As String = "Gallanex.Views.Group"
        Public Const GroupList As String = "Gallanex.Views.GroupList"
        Public Const NoteList As String = "Gallanex.Views.NoteList"
        Public Const HistoryList As String = "Gallanex.Views.HistoryList"
        Public Const Company As String = "Gallanex.Views.Company"
        Public Const CompanyList As String = "Gallanex.Views.CompanyList"
        Public Const Calendar As String = "Gallanex.Views.Calendar"
        Public Const Memory As String = "Gallanex.Common.MemoryManagement"
        Public Const TaskList As String = "Gallanex.Views.TaskList"
        Public Const Activities As String = "Gallanex.Views.Activities"
        Public Const ReportRuntime As String = "Gallanex.Views.ReportRuntime"
        Public Const Toolkit As String = "Gallanex.UI.Toolkit"
        Public Const OpportunityList As String = "Gallanex.Views.OpportunityList"
        Public Const Product_ServiceList As String = "Gallanex.Views.Product_ServiceList"
        Public Const Resources As String = "Gallanex.Views.Resources"
        Public Const Email As String = "Gallanex.Views.Email"
        Public Const InternetServices As String = "Gallanex.Views.InternetServices"
        Public Const QuickBooks As String = "Gallanex.UI.QuickBooks"
        Public Const StandAlone As String = "Gallanex.UI.StandAlone"
        Public Const SocialNetworking As String = "Gallanex.UI.SocialNetworking"
        Public Const SideKick As String = "Gallanex.UI.SideKick"
        Public Const SmartNotes As String = "Gallanex.UI.SmartNotes"
        Public Const CodeEditor As String = "Gallanex.Common.CodeEditor"
        Public Const ImportEngine As String = "Gallanex.Common.ImportEngine"
        Public Const Exporter As String = "Gallanex.Common.Exporter"
        Public Const Undelete As String = "Gallanex.Common.Undelete"
        Public Const ProjectImpact As String = "Gallanex.UI.Pulse"
        Public Const PowerStrip As String = "Gallanex.UI.PowerStrip"
        Public Const SolutionsInstaller As String = "Gallanex.UI.Solutions"
    End Class


#End Region
    ''' <summary>
    ''' A single backslash, the character the folder fragments above start or end with. A root
    ''' joined with this separator and then a layout folder name gives the same text as a fragment
    ''' with the leading slash built in.
    ''' </summary>
    Public Const SlashFolderSeprator As String = "\"

    ''' <summary>
    ''' The fragment has a backslash at both ends, so it goes after a root that lacks a trailing
    ''' separator. For example, GetPreferencePath() &amp; GallanexSupportFolder gives
    ''' "&lt;AppData&gt;\Gallanex Impact V12\".
    ''' </summary>
    Public Shared ReadOnly Property GallanexSupportFolder As String

        Get

            ' Computer.isMobile is read on every Get, so the fragment can differ between calls. On
            ' the mobile branch, GetPreferencePath() & GallanexSupportFolder gives
            ' "<AppData>\Gallanex Mobile V12\".
            If Computer.isMobile Then
                Return "\Gallanex Mobile V12\"
            Else
                Return "\Gallanex Impact V12\"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Copies the folder from the Personal root to the ApplicationData root under the same name,
    ''' but only when the old folder exists and the new one does not. A second call after a
    ''' successful copy therefore skips the copy. It returns True when no exception occurs, whether
    ''' or not a copy ran, and False after logging an exception. Nothing in this method removes the
    ''' old folder, and its folder name ignores Computer.isMobile.
    ''' </summary>
    Public Shared Function MovePreferencePath() As Boolean

        Try

            ' Both paths are GetFolderPath roots with the same fragment appended. Personal is the
            ' user's documents folder on Windows, and ApplicationData is the roaming application
            ' data folder.
            Dim OldPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact v12\"
            Dim NewPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Impact v12\"
            ' Both Directory.Exists checks always run because And does not short-circuit. Each
            ' check only reports whether the folder exists and does not throw for a missing one.
            ' Windows compares paths case-insensitively, so "v12" here matches the "V12" spelling
            ' in GallanexSupportFolder when both sit under the same root.
            If IO.Directory.Exists(OldPath) And Not IO.Directory.Exists(NewPath) Then
                ' Runs only when the old folder exists and the new one does not, so an existing
                ' new folder is never merged into or written over by this method. An exception
                ' thrown by the copy goes to the Catch, and the method then returns False.
                Computer.CopyDirectory(OldPath, NewPath, False)
            End If

            ' True also covers the case where the If found nothing to copy.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "MovePreferencePath")
        End Try

        ' Reached only through the Catch, after LogError.Write has recorded the exception under
        ' the method's name.
        Return False
    End Function


    ''' <summary>
    ''' Returns the application data root as GetFolderPath gives it, with no trailing backslash and
    ''' no product folder. Callers append a fragment that starts with "\", such as
    ''' GallanexSupportFolder.
    ''' </summary>
    Public Shared Function GetPreferencePath() As String
        Dim Ret As String

        If Computer.isMobile Then
            Ret = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Else
            Ret = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        End If

        Return Ret

    End Function
    ''' <summary>
    ''' Registered is the only member above 0, and DemoMode the only one at 0; every other member is
    ''' negative, down to NFR at -64. An unset ProductMode therefore reads as DemoMode. A test of
    ''' value &gt; 0 matches Registered alone; for example, Full (-35) fails it.
    ''' </summary>
    Public Enum ProductMode As Integer
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
        ' The states the registration forms of Gallanex.Common.WebService leave: none is licensed.
        Nag = -3
        Trial = -4
        TrialMode = -5
        TrialExpired = -6
        EvalStart = -7
        EvalExpired = -8
        RegistrationFailed = -9
        ServerError = -10
        LiveMode = -11
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        ACT = -12
        ACTAddIn = -13
        ACTGranted = -14
        Advance = -15
        BIConnect = -16
        Café = -17
        CRMSystem = -18
        Custom = -19
        Custom_View = -20
        Dealmaker = -21
        Demo = -22
        DemoExpired = -23
        DemoOpenAllViewsMode = -24
        DemoPreSetViewsMode = -25
        Developer = -26
        Disabled = -27
        Enabled = -28
        [Error] = -29
        Evaluation = -30
        Expired_Demo_Expired = -31
        Expired_Timed_Expired = -32
        Express = -33
        Formatter = -34
        Full = -35
        Gallanex = -36
        Grace = -37
        Impact = -38
        Inactive = -39
        Licensed = -40
        Lite = -41
        Locked = -42
        MenuMissing = -43
        MESSAGE_SECURITY_SERVICES_DISABLE = -44
        None = -45
        Normal_Upgraded = -46
        Not_Set = -47
        Opportunity = -48
        Premium = -49
        ProfotionalView = -50
        Recruitment = -51
        RegisteredForChargeMode = -52
        RM = -53
        Standard = -54
        Synergist = -55
        TrialModeExpired = -56
        TrialPeriodExpired = -57
        TrialRegistrationFailed = -58
        Unknown = -59
        Unlicensed = -60
        Vendor = -61
        Workflow = -62
        Commercial = -63
        NFR = -64
    End Enum
    ''' <summary>
    ''' Unknown is -1 and Auto is 0, so an unset AutomationType reads as Auto. The numbering skips
    ''' 8, 9 and 10: Contact is 7 and General is 11, so casts of those three numbers have no name.
    ''' </summary>
    Public Enum AutomationType As Integer
        Unknown = -1
        Auto = 0
        Report = 1
        Notification = 2
        Campaign = 3
        Alert = 4
        AIStudio = 5
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's, but for the campaign editor's e-mail names of the
        ' three kinds it edits (its constructor and rows take one name, its run and copy the other).
        Automation = 6
        Contact = 7
        EmailAutomation = Automation
        EmailCampaign = Campaign
        EmailNotification = Notification
        General = 11
        Manual = 12
        Opportunity = 13
        Schedule = 14
    End Enum
    ''' <summary>
    ''' Each label ends in a space, so a following name joins with one: AutomationTypeReport &amp;
    ''' "Weekly" gives "Run Report Weekly". No code here ties these strings to AutomationType; only
    ''' the names match, with Auto to Alert matching five members.
    ''' </summary>
    Public Const AutomationTypeAuto As String = "ACT Automation "
    Public Const AutomationTypeReport As String = "Run Report "
    Public Const AutomationTypeNotification As String = "ACT Notification "
    Public Const AutomationTypeCampaign As String = "ACT Campaign "
    Public Const AutomationTypeAlert As String = "ACT Alert "
    Public Const AutomationTypeAiReport As String = "AI report "

    ''' <summary>
    ''' Explicit numbers group the modules into bands: lists from 20 to 110 in steps of 10, reports
    ''' from 210 to 212, and utilities from 1001. ImpactLite is 0, so an unset PluginMode is
    ''' ImpactLite. Passing such a value to any lookup below gives the ImpactLite answer, not a
    ''' fallback.
    ''' </summary>
    Public Enum PluginMode As Integer
        'First edition
        ImpactLite = 0
        Impact = 1
        Mobile = 2
        Automate = 5

        'Second edition
        Tables = 10
        TablesWeb = 11

        'Third edition SmartViews
        ContactList = 20
        CompanyList = 30
        GroupList = 40
        OpportunityList = 50
        HistoryList = 60
        NoteList = 70
        RelationList = 80
        TaskList = 90
        Calendar = 100
        NavBar = 110
        'Reports
        ReportDesigner = 210
        ReportRuntime = 211
        QueryDesigner = 212
        'DashBoard
        DashBoard = 300
        Components = 400

        ''' <summary>
        ''' TabIndicator, Stellar, CreateMultipleActivities and SmartNotes sit at 1001 to 1004.
        ''' Stellar and Mobile have no case in any lookup below, so each returns its fallback; for
        ''' example, GetProductName(PluginMode.Stellar) returns "Stellar".
        ''' </summary>
        TabIndicator = 1001
        Stellar = 1002
        CreateMultipleActivities = 1003
        SmartNotes = 1004

        Exporter = 2000
        HistoryButtons = 3000
        TimelineEX = 4000
        SolutionsInstaller = 5000
        Activities = 9000
        Lists = 9001
        Undelete = 9002

        DocuSign = 7000
        DymoLabel = 8000
        PBX = 8001
        ''' <summary>
        ''' AI at 10000 is the highest value in the first block. GetProductRegistrationFile,
        ''' GetProductDescription, GetProductSKU and GetProductName give it entries. GetPluginName
        ''' has no case for it and returns its "Unknown plugin name: " text.
        ''' </summary>
        AI = 10000

        ' The names the registration service and the registration forms of
        ' Gallanex.Common.WebService know the modules by (PluginMode.ToString is sent).
        All = -1
        ''' <summary>
        ''' Each ...Mode member is its base module plus 20000: ImpactMode 20001 is Impact 1 + 20000,
        ''' and TabIndicatorMode 21001 is TabIndicator 1001 + 20000. Their names are the text the
        ''' service receives, so a rename changes what is sent. None of them is a case in the
        ''' lookups below.
        ''' </summary>
        ImpactMode = 20001
        TablesMode = 20010
        TablesWebMode = 20011
        ContactListMode = 20020
        CompanyListMode = 20030
        GroupListMode = 20040
        OpportunityListMode = 20050
        HistoryListMode = 20060
        NoteListMode = 20070
        TaskListMode = 20090
        CalendarMode = 20100
        ReportDesignerMode = 20210
        ReportRuntimeMode = 20211
        DashBoardMode = 20300
        TabIndicatorMode = 21001
        CreateMultipleActivitiesMode = 21003
        SmartNotesMode = 21004
        ExporterMode = 22000
        TrackOptMode = 29000
        ''' <summary>
        ''' The Ex and Main members are the list modules plus 30000: ContactListEx 30020 is
        ''' ContactList 20 + 30000, and CalandarPlusMain 30100 is Calendar 100 + 30000. Wizards at
        ''' 39000 sits just below the added run that starts at 39001.
        ''' </summary>
        ContactListEx = 30020
        CompanyListEx = 30030
        GroupListEx = 30040
        OpportunityListMain = 30050
        HistoryListMain = 30060
        NoteListEx = 30070
        TaskListEx = 30090
        CalandarPlusMain = 30100
        Wizards = 39000

        ''' <summary>
        ''' Declared here, but its value 1000 falls between Components (400) and TabIndicator
        ''' (1001). Comparisons and casts depend only on the number, not on where the member is
        ''' declared.
        ''' </summary>
        ProjectImpact = 1000
        ' Members the callers in the project's folders use that no folder declared; new values,
        ' none equal to an existing member's.
        AboutEntity = 39001
        AboutView = 39002
        ActOnMeetingModule = 39003
        AdminForm = 39004
        ADXV4 = 39005
        AIModule = 39006
        AutomationModule = 39007
        AutomationTemplate = 39008
        Business = 39009
        Calendar_Dated_Based = 39010
        CalendarView = 39011
        CalendarViewPlus = 39012
        Company = 39013
        CompanySearch = 39014
        ComponentSuite = 39015
        Configuration = 39016
        Contact = 39017
        ContactHistoryButtons = 39018
        Custom = 39019
        DashboardView = 39020
        DevEx = 39021
        Dymo = 39022
        DymoModule = 39023
        Dynamic = 39024
        Embeded = 39025
        Enabled = 39026
        Full = 39027
        Gallanex_Calendar_Settings = 39028
        General = 39029
        Group = 39030
        Histories = 39031
        History = 39032
        HistoryBrowser = 39033
        HistoryTab = 39034
        iGallanexCalendar = 39035
        iGallanexCompanyList = 39036
        iGallanexContactList = 39037
        iGallanexCreateMultipleActivities = 39038
        iGallanexDashBoard = 39039
        iGallanexExporter = 39040
        iGallanexGroupList = 39041
        iGallanexHistoryList = 39042
        iGallanexImpact = 39043
        iGallanexNoteList = 39044
        iGallanexOpportunityList = 39045
        iGallanexReportDesigner = 39046
        iGallanexReportRuntime = 39047
        iGallanexSmartNotes = 39048
        iGallanexTabIndicator = 39049
        iGallanexTables = 39050
        iGallanexTablesWeb = 39051
        iGallanexTaskList = 39052
        igiImpactJounal = 39053
        Impact_Components = 39054
        ImpactforACT = 39055
        ImpactLitePlugin = 39056
        InstalledPlugin = 39057
        Listview = 39058
        LoadControls = 39059
        Mail = 39060
        MainPluginMode = 39061
        None = 39062
        NoteBrowser = 39063
        NoteHistory = 39064
        Notes = 39065
        NotesTab = 39066
        Opportunity = 39067
        OpportunityListPlus = 39068
        PBXModule = 39069
        PlugIn = 39070
        Professional = 39071
        PulseModule = 39072
        ReportList = 39073
        ResourceSchedule = 39074
        RuntimeReports = 39075
        SolutionTemplates = 39076
        Standalone = 39077
        Subscription = 39078
        TablesAdmin = 39079
        Task = 39080
        TaskEvent = 39081
        TaskListPlus = 39082
        TemplateDatabase = 39083
        TemplateModules = 39084
        TemplateViews = 39085
        Toolkit = 39086
        ToolKit_Impact = 39087
        ViewAppSoftware = 39088
        ViewCompanyDetailsSoftware = 39089
        ViewCustomDataForm = 39090
        ViewItemsCustom = 39091
        ViewNavigation = 39092
        ViewNoteDetails = 39093
        ViewNoteLists = 39094
        ViewReportRuntimes = 39095

    End Enum

    ''' <summary>
    ''' Declared with no As clause, so it returns an Object holding a String. A mode without a case,
    ''' such as CreateMultipleActivities or any ...Mode member, gets "Unknown product name: " plus
    ''' its ToString; for example, ImpactMode gives "Unknown product name: ImpactMode". Callers
    ''' never receive Nothing, so a miss shows only in the text.
    ''' </summary>
    Public Shared Function GetProductRegistrationFile(PluginMode As GallanexEnumorators.PluginMode)
        Select Case PluginMode
            Case PluginMode.Automate
                Return "dcaut8.drv"
            Case PluginMode.NavBar
                Return "dcnav8.drv"
            Case PluginMode.Calendar
                Return "dccvp8.drv"
            Case PluginMode.Components
                Return "dccomp8.drv"
            Case PluginMode.CompanyList
                Return "dccolp8.drv"
            Case PluginMode.ContactList
                Return "dcclp8.drv"
            Case PluginMode.DashBoard
                Return "dcdash8.drv"
            Case PluginMode.GroupList
                Return "dcglp8.drv"
            Case PluginMode.HistoryList
                Return "dchlp8.drv"
            Case PluginMode.Impact
                Return "dcimp8.drv"
            Case PluginMode.ImpactLite
                Return "dcimp8lt.drv"
            Case PluginMode.NoteList
                Return "dcnl8.drv"
            Case PluginMode.OpportunityList
                Return "dcolp8.drv"
            Case PluginMode.RelationList
                Return "dcrlp8.drv"
            Case PluginMode.ReportDesigner
                Return "dcrep8.drv"
            Case PluginMode.ReportRuntime
                Return "dccrep8r.drv"
            Case PluginMode.QueryDesigner
                Return "dccqry8r.drv"
            Case PluginMode.TaskList
                Return "dctlp8.drv"
            Case PluginMode.Activities
                Return "dcacty8.drv"
            Case PluginMode.Tables
                Return "dcdit8.drv"
            ' TablesWeb shares the Tables file name, so both modes read the same registration
            ' file.
            Case PluginMode.TablesWeb
                Return "dcdit8.drv"
            Case PluginMode.SmartNotes
                Return "dcsnfa.drv"
            Case PluginMode.TabIndicator
                Return "dccusttabi.drv"
            Case PluginMode.ProjectImpact
                Return "dcprjimp.drv"

            Case PluginMode.Exporter
                Return "dcExport.drv"
            Case PluginMode.Undelete
                Return "dcUndelete.drv"
            Case PluginMode.HistoryButtons
                Return "dchbt5.drv"
            Case PluginMode.TimelineEX
                Return "dchTime8.drv"
            Case PluginMode.SolutionsInstaller
                Return "dchTsol.drv"
            Case PluginMode.DymoLabel
                Return "dchdymo.drv"
            Case PluginMode.PBX
                Return "dchcallm.drv"
            Case PluginMode.AI
                Return "dchAI.drv"

            ' GetProductDescription and GetProductSKU use the same prefix, so this text can come
            ' back from any of the three lookups.
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Returns an Object holding a String. Every branch, including Case Else, returns a web
    ''' address, so no mode gets an error text. Impact alone gets an address with its own path; the
    ''' others differ at most by a trailing slash. A mode without a case, such as TimelineEX, gets
    ''' the same address as most of the listed ones.
    ''' </summary>
    Public Shared Function GetProductWebAboutPage(PluginMode As GallanexEnumorators.PluginMode)
        Select Case PluginMode
            Case PluginMode.Automate
                Return "https://www.addon-vendor.example"
            Case PluginMode.NavBar
                Return "https://www.addon-vendor.example"
            Case PluginMode.Calendar
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Components
                Return "https://www.addon-vendor.example"
            Case PluginMode.CompanyList
                Return "https://www.addon-vendor.example"
            Case PluginMode.ContactList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.DashBoard
                Return "https://www.addon-vendor.example/"
            Case PluginMode.GroupList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.HistoryList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Impact
                Return "https://www.addon-vendor.example/px"
            Case PluginMode.ImpactLite
                Return "https://www.addon-vendor.example/"
            Case PluginMode.NoteList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.OpportunityList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.RelationList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.ReportDesigner
                Return "https://www.addon-vendor.example/"
            Case PluginMode.ReportRuntime
                Return "https://www.addon-vendor.example/"
            Case PluginMode.QueryDesigner
                Return "https://www.addon-vendor.example/"
            Case PluginMode.TaskList
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Activities
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Tables
                Return "https://www.addon-vendor.example"
            Case PluginMode.TablesWeb
                Return "https://www.addon-vendor.example/"
            Case PluginMode.SmartNotes
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Exporter
                Return "https://www.addon-vendor.example/"
            Case PluginMode.Undelete
                Return "https://www.addon-vendor.example/"
            Case PluginMode.ProjectImpact
                Return "https://www.addon-vendor.example/"
            Case PluginMode.HistoryButtons
                Return "https://www.addon-vendor.example/"
            Case Else
                Return "https://www.addon-vendor.example/"
        End Select
    End Function

    ''' <summary>
    ''' The only lookup typed As String. TimelineEX and CreateMultipleActivities have no case here,
    ''' although GetProductName covers TimelineEX, so GetProductDescription(PluginMode.TimelineEX)
    ''' returns "Unknown product name: TimelineEX". Many modules share one generic sentence, so the
    ''' text does not identify the mode.
    ''' </summary>
    Public Shared Function GetProductDescription(PluginMode As GallanexEnumorators.PluginMode) As String
        Select Case PluginMode
            Case PluginMode.Automate
                Return "Impact Automation."
            Case PluginMode.NavBar
                Return "Impact Navigation bar adds a new modern left side navigation system."
            Case PluginMode.Calendar
                Return "Calendar View Plus add enhancements to ACT's native calendar views."
            Case PluginMode.Components
                Return "Add lists, charts and pivots to ACT's native views."
            Case PluginMode.CompanyList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.ContactList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.DashBoard
                Return "Add enhancements to ACT's native views."
            Case PluginMode.GroupList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.HistoryList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.Impact
                Return "Add enhancements to ACT's native views."
            Case PluginMode.ImpactLite
                Return "Add enhancements to ACT's native views."
            Case PluginMode.NoteList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.OpportunityList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.RelationList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.ReportDesigner
                Return "Add enhancements to ACT's native views."
            Case PluginMode.ReportRuntime
                Return "Add enhancements to ACT's native views."
            Case PluginMode.QueryDesigner
                Return "Build SQL statements for your ACT! database."
            Case PluginMode.TaskList
                Return "Add enhancements to ACT's native views."
            Case PluginMode.Activities
                Return "Add enhancements to ACT's activities."
            Case PluginMode.Tables
                Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case PluginMode.TablesWeb
                Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case PluginMode.SmartNotes
                Return "Add sticky and smart notes to contacts."
            Case PluginMode.Exporter
                Return "Export records to XLS or XML files."
            Case PluginMode.Undelete
                Return "Restores deleted contacts."
            Case PluginMode.TabIndicator
                Return "Display indicators on the tabs if data exists."
            Case PluginMode.HistoryButtons
                Return "Add additional history buttons."
            Case PluginMode.SolutionsInstaller
                Return "Solutions for Impact."
            Case PluginMode.DymoLabel
                Return "Dymo Act Plugin"
            Case PluginMode.PBX
                Return "PBX Act Plugin"
            Case PluginMode.AI
                Return "Impact Studio"
            Case PluginMode.ProjectImpact
                Return "Impact Pulse"
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function


    ''' <summary>
    ''' Returns an Object holding a String. It covers every mode that GetProductRegistrationFile
    ''' covers, plus CreateMultipleActivities, so one mode can have an SKU but no registration file.
    ''' Tables and TablesWeb share one SKU.
    ''' </summary>
    Public Shared Function GetProductSKU(PluginMode As GallanexEnumorators.PluginMode)
        Select Case PluginMode

            Case PluginMode.Automate
                Return "DCAUT8"
            Case PluginMode.NavBar
                Return "DCNAV8"
            Case PluginMode.Calendar
                Return "DCCVP8"
            Case PluginMode.Components
                Return "DCCOM8"
            Case PluginMode.CompanyList
                Return "DCCOLP8"
            Case PluginMode.ContactList
                Return "DCCLP8"
            Case PluginMode.DashBoard
                Return "DCDAS8"
            Case PluginMode.GroupList
                Return "DCGLP8"
            Case PluginMode.HistoryList
                Return "DCHLP8"
            Case PluginMode.Impact
                Return "DCIMP80"
            Case PluginMode.ImpactLite
                Return "DCIMP80L"
            Case PluginMode.NoteList
                Return "DCNLP8"
            Case PluginMode.OpportunityList
                Return "DCOLP8"
            Case PluginMode.RelationList
                Return "DCRLP8"
            Case PluginMode.ReportDesigner
                Return "DCIMP80REP"
            Case PluginMode.ReportRuntime
                Return "DCREP8.R"
            Case PluginMode.QueryDesigner
                Return "DCQRY8.R"
            Case PluginMode.TaskList
                Return "DCTLP8"
            Case PluginMode.Activities
                Return "DCACTY8"

            Case PluginMode.Tables
                Return "DCDIT8"
            Case PluginMode.TablesWeb
                Return "DCDIT8"

            Case PluginMode.SmartNotes
                Return "DCSNFA8"
            Case PluginMode.TabIndicator
                Return "DCUTTAB"
            ' The only mode with a case here but none in GetProductRegistrationFile, which returns
            ' its "Unknown product name: " text for it.
            Case PluginMode.CreateMultipleActivities
                Return "DCUTCRACT"
            Case PluginMode.Exporter
                Return "DCUTEXPORT"
            Case PluginMode.Undelete
                Return "DCUNDELETE"
            Case PluginMode.HistoryButtons
                Return "DCUTHBT"
            Case PluginMode.TimelineEX
                Return "DCUTTIM8"
            Case PluginMode.SolutionsInstaller
                Return "DCSOLUT"
            Case PluginMode.DymoLabel
                Return "DCIMP8DYMOY"
            Case PluginMode.PBX
                Return "DCIMP8DPBX"
            Case PluginMode.AI
                Return "DCIMP8AI"
            Case PluginMode.ProjectImpact
                Return "DCIMP8PUL"

            ' Same fallback shape as the other lookups: GetProductSKU(PluginMode.Mobile) returns
            ' "Unknown product name: Mobile".
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function


    ''' <summary>
    ''' Covers fewer modes than the other lookups. Automate, Components, TablesWeb and
    ''' others fall to Case Else and get "Unknown plugin name: " text. The strings repeat the
    ''' PluginNames values, so a rename must change both places.
    ''' </summary>
    Public Shared Function GetPluginName(PluginMode As GallanexEnumorators.PluginMode)
        Select Case PluginMode
            Case PluginMode.NavBar
                Return "Gallanex.UI.Impact.NavBar.v12"
            Case PluginMode.Calendar
                Return "Gallanex.UI.Impact.Calendar.v12"
            Case PluginMode.CompanyList
                Return "Gallanex.UI.Impact.CompanyList.v12"
            Case PluginMode.ContactList
                Return "Gallanex.UI.Impact.ContactList.v12"
            Case PluginMode.DashBoard
                Return "Gallanex.UI.Impact.DashBoard.v12"
            Case PluginMode.GroupList
                Return "Gallanex.UI.Impact.GroupList.v12"
            Case PluginMode.HistoryList
                Return "Gallanex.UI.Impact.HistoryList.v12"
            ' Impact and ImpactLite return the same name, so the result does not show which of the
            ' two was asked for.
            Case PluginMode.Impact
                Return "Gallanex.UI.Impact.v12"
            Case PluginMode.ImpactLite
                Return "Gallanex.UI.Impact.v12"

            Case PluginMode.NoteList
                Return "Gallanex.UI.Impact.NotesList.v12"
            Case PluginMode.OpportunityList
                Return "Gallanex.UI.Impact.OpportunityList.v12"
            Case PluginMode.RelationList
                Return "Gallanex.UI.Impact.RelationsList.v12"

            Case PluginMode.ReportDesigner
                Return "Gallanex.UI.Impact.Reports.v12"
            Case PluginMode.ReportRuntime
                Return "Gallanex.UI.Impact.ReportsRuntime.v12"
            Case PluginMode.QueryDesigner
                Return "Gallanex.UI.Impact.Query.v12"

            Case PluginMode.TaskList
                Return "Gallanex.UI.Impact.TaskList.v12"
            Case PluginMode.Activities
                Return "Gallanex.UI.Impact.Activities.v12"
            Case PluginMode.SmartNotes
                Return "Gallanex.UI.SmartNotes.v12"

            Case PluginMode.Tables
                Return "Gallanex.UI.Impact.Tables.v12"

            Case PluginMode.Exporter
                Return "Gallanex.UI.Exporter.v12"
            Case PluginMode.Undelete
                Return "Gallanex.UI.Undelete.v12"
            Case PluginMode.HistoryButtons
                Return "Gallanex.Custom.HistoryButtons.v12"
            Case PluginMode.TimelineEX
                Return "Gallanex.UI.TimelineEx.v12"
            ' PluginMode.Automate gives "Unknown plugin name: Automate", which says "plugin" where
            ' the other lookups say "product".
            Case Else
                Return "Unknown plugin name: " & PluginMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Returns an Object holding a String. Unlike the other lookups, it falls back to the bare
    ''' member name: GetProductName(PluginMode.CreateMultipleActivities) returns
    ''' "CreateMultipleActivities", so no prefix marks a miss. The values come from ProductNames, so
    ''' changing a constant there changes this result too.
    ''' </summary>
    Public Shared Function GetProductName(PluginMode As GallanexEnumorators.PluginMode)

        Select Case PluginMode
            Case PluginMode.Automate
                Return ProductNames.Automate
            Case PluginMode.NavBar
                Return ProductNames.NavBar
            Case PluginMode.Calendar
                Return ProductNames.Calendar
            Case PluginMode.Components
                Return ProductNames.Components
            Case PluginMode.CompanyList
                Return ProductNames.CompanyList
            Case PluginMode.ContactList
                Return ProductNames.ContactList
            Case PluginMode.DashBoard
                Return ProductNames.DashBoard
            Case PluginMode.GroupList
                Return ProductNames.GroupList
            Case PluginMode.HistoryList
                Return ProductNames.HistoryList
            Case PluginMode.Impact
                Return ProductNames.Impact
            Case PluginMode.ImpactLite
                Return ProductNames.ImpactLite
            Case PluginMode.NoteList
                Return ProductNames.NotesList
            Case PluginMode.OpportunityList
                Return ProductNames.OpportunityList
            Case PluginMode.RelationList
                Return ProductNames.RelationsList

            Case PluginMode.ReportDesigner
                Return ProductNames.ReportDesigner
            Case PluginMode.ReportRuntime
                Return ProductNames.ReportsRuntime
            Case PluginMode.QueryDesigner
                Return ProductNames.QueryDesigner

            Case PluginMode.TaskList
                Return ProductNames.TaskList
            Case PluginMode.Activities
                Return ProductNames.Activities
            Case PluginMode.Tables
                Return ProductNames.Tables
            ' TablesWeb reports the Tables product name, "Impact Tables".
            Case PluginMode.TablesWeb
                Return ProductNames.Tables

            Case PluginMode.SmartNotes
                Return ProductNames.SmartNotes
            Case PluginMode.TabIndicator
                Return ProductNames.TabIndicator
            Case PluginMode.ProjectImpact
                Return ProductNames.ProjectImpact
            Case PluginMode.Exporter
                Return ProductNames.Exporter
            Case PluginMode.Undelete
                Return ProductNames.Undelete
            Case PluginMode.HistoryButtons
                Return ProductNames.HistoryButtons
            Case PluginMode.TimelineEX
                Return ProductNames.TimeLineEx
            Case PluginMode.SolutionsInstaller
                Return ProductNames.SolutionsInstaller
            Case PluginMode.DymoLabel
                Return ProductNames.DymoLabel
            Case PluginMode.PBX
                Return ProductNames.PBX
            Case PluginMode.AI
                Return ProductNames.AI
            Case Else
                Return PluginMode.ToString
        End Select
    End Function

End Class
