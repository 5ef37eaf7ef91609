Public Class GallanexEnumorators
    Public Const ResellerID = ""
    ''' <summary>
    ''' These folder constants begin and end with a backslash, so they sit between a root without a
    ''' trailing separator and a file name.
    ''' </summary>
    Public Const ACTPluginFolder As String = "\Plugins\"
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
    Public Const GallanexPivotLayoutFolder As String = "_Pivot Layouts\"
    Public Const GallanexGaugeLayoutFolder As String = "_Gauge Layouts\"
    Public Const GallanexGridExLayoutFolder As String = "_Grid Layouts\"
    Public Const GallanexDashboardLayoutFolder As String = "_Dashboard Layouts\"
    Public Const PROJECT_TABLE_NAME As String = "ProjectImpact"
    Public Const PROJECT_TABLE_DESCRIPTOR As String = "Project Tacking table for Impact add-on"
    Public Const Deleted_Contact_File_Location As String = "\Deleted Contacts\"
    Public Const GoogleAPIKey As String = "YOUR_GOOGLE_API_KEY"

#Region "Enums"
    Public Enum ApplicationMode
        ByPassed
        Runtime
        Designer
        LockDown
    End Enum
    Public Enum SplitterMode As Integer
        Both = 0
        Details = 1
        List = 2
    End Enum
    ''' <summary>
    ''' All = -1 lies outside the 0 to 4 range used by the other styles, so a loop from List to None
    ''' never includes it.
    ''' </summary>
    Public Enum ComponentStyle As Integer
        All = -1
        List = 0
        Chart = 1
        Pivot = 2
        Gauge = 3
        None = 4
    End Enum
    Public Enum DesignModeDashboard As Integer
        All = 0
        Filter = 1
        Designer = 2
    End Enum
    Public Enum NavPanelName As Integer
        Previous = 0
        Favorites = 1
        Radius = 2
        Themes = 3
    End Enum
    Public Enum DistanceUnit
        Miles
        Kilometers
        NauticalMiles
    End Enum
    Public Enum ActivityStatusMode As Integer
        AllActivities
        OnlyOpenActivities
        OnlyClearedActivities
    End Enum
    Public Enum VirtualMode
        Automatic = 0
        AlwaysON = 1
        ALwaysOFF = 2
    End Enum

    Public Enum DocumentType
        HTM = 1
        PDF = 2
        DOC = 3
        RTF = 4
        SameAsTemplate = 5
        EXCEL = 6
    End Enum
    Public Enum DocumentAction
        EmailBody = 1
        EmailAttachment = 2
        Print = 3
        [Open] = 5
        DoNothing = 6
        Fax = 7
        SaveAs = 8
    End Enum

    Public Enum EntityDataMode As Integer
        ACTSDK = 0
        ACTOLEDB1 = 1
        ACTOLEDB2 = 2
        SQLDataBase = 9
        WebService = 99
    End Enum
    Public Enum EntitySQLStandard As Integer
        ANSI92 = 0
        ANSI99 = 1
    End Enum
    ''' <summary>
    ''' Values are distinct bits (1, 2, 4, 8), so they can be combined with Or and tested with And.
    ''' There is no Flags attribute, so ToString on a combination such as 3 prints "3" rather than
    ''' member names.
    ''' </summary>
    Public Enum ParentEntity As Integer
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum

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
    End Enum

    ''' <summary>
    ''' Same bit values as ParentEntity, plus Project = 16. None is 0, so (x And None) is always 0
    ''' and None must be tested with equality.
    ''' </summary>
    Public Enum EntityTabMode As Integer
        None = 0
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
        Project = 16
    End Enum


    Public Enum ACTParentEntityMode
        Contact
        Company
        Group
        Opportunity
    End Enum

    Public Enum GradientModes
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 180
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 135
    End Enum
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
    End Enum
    Public Enum HostApplicationType
        SideKick
        ACTApplication
        ACTDashBoard
        ''' <summary>
        ''' ACTOutLook is given 2, the value ACTDashBoard already takes implicitly, so the two
        ''' members compare equal. A Select Case or equality test cannot tell them apart, and
        ''' ToString on 2 may print either name.
        ''' </summary>
        ACTOutLook = 2
    End Enum
    Public Enum EmailClient
        SMTP = 0
        OutLook = 1
    End Enum
    Public Enum TemplateType
        Project = 0
        View = 1
        Table = 2
        Repx = 3
        Chart = 4
        Pivot = 5
        Free = 6
        ThirdParty = 7
    End Enum
    Public Enum MobileMode
        Desktop = 0
        Mobile = 1
        Tablet = 2
    End Enum
    Public Enum EmailTypeAutomate As Integer
        Opened = 1
        Bounced = 2
        OutOfOffice = 3
        Invalid = 4
        Unsubscribed = 5
        Newsubscribed = 6
        PageHits = 7
    End Enum
    Public Enum SessionType
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
    End Enum

    ''' <summary>
    ''' Impact and ImpactLite share one plugin name, so the two cannot be told apart by it.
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

    Public Class ProductNames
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

        ''' <summary>
        ''' PULSE and ProjectImpact hold the same text, so either one compares equal to that product
        ''' name.
        ''' </summary>
        Public Const PULSE As String = "Impact Pulse"

    End Class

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
    Public Const SlashFolderSeprator As String = "\"

    ''' <summary>
    ''' The fragment has a backslash at both ends, so it goes after a root that lacks a trailing
    ''' separator. For example, GetPreferencePath() &amp; GallanexSupportFolder gives
    ''' "&lt;AppData&gt;\Gallanex Impact V12\".
    ''' </summary>
    Public Shared ReadOnly Property GallanexSupportFolder As String

        Get

            If Computer.isMobile Then
                Return "\Gallanex Mobile V12\"
            Else
                Return "\Gallanex Impact V12\"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Copies the v12 folder from Documents to the roaming application data folder only when the
    ''' old folder exists and the new one does not. Once the new folder exists, later calls leave it
    ''' untouched. Returns True whether or not anything was copied, and False only when an exception
    ''' was caught and logged.
    ''' </summary>
    Public Shared Function MovePreferencePath() As Boolean

        Try

            Dim OldPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact v12\"
            Dim NewPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Impact v12\"
            ' Both Directory.Exists checks always run because And does not short-circuit. Each
            ' check only reports whether the folder exists and does not throw for a missing one.
            ' Windows compares paths case-insensitively, so "v12" here matches the "V12" spelling
            ' in GallanexSupportFolder when both sit under the same root.
            If IO.Directory.Exists(OldPath) And Not IO.Directory.Exists(NewPath) Then
                Computer.CopyDirectory(OldPath, NewPath, False)
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "MovePreferencePath")
        End Try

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
    ''' Registered is the only positive value. A test like mode &gt; 0 admits only Registered, and
    ''' mode &lt; 0 catches both Expired and Unregistered.
    ''' </summary>
    Public Enum ProductMode As Integer
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum
    Public Enum AutomationType As Integer
        Unknown = -1
        Auto = 0
        Report = 1
        Notification = 2
        Campaign = 3
        Alert = 4
        AIStudio = 5
    End Enum
    ''' <summary>
    ''' Each label ends in a space, so text appended after it needs no separator.
    ''' </summary>
    Public Const AutomationTypeAuto As String = "ACT Automation "
    Public Const AutomationTypeReport As String = "Run Report "
    Public Const AutomationTypeNotification As String = "ACT Notification "
    Public Const AutomationTypeCampaign As String = "ACT Campaign "
    Public Const AutomationTypeAlert As String = "ACT Alert "
    Public Const AutomationTypeAiReport As String = "AI report "

    ''' <summary>
    ''' Values are explicit and spaced apart, and the lookups below match on them. Two members with
    ''' the same number would fall into the same Case, so a new member needs a number not already
    ''' used. ProjectImpact = 1000 sits just below TabIndicator = 1001 even though it is declared
    ''' last.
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
        AI = 10000

        ProjectImpact = 1000

    End Enum

    ''' <summary>
    ''' Returns Object because no As clause is given. Modes without a case, such as Mobile, Stellar
    ''' or CreateMultipleActivities, return "Unknown product name: " plus the member name instead of
    ''' throwing. A caller that builds a path from the result gets that text back as if it were a
    ''' file name.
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
            ' Tables and TablesWeb resolve to the same registration file.
            Case PluginMode.Tables
                Return "dcdit8.drv"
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

            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Every mode, including those without a case, gets a web address back. This lookup never
    ''' returns error text.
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
    ''' Unlike the other lookups, this one is typed As String. Modes without a case, including
    ''' TimelineEX and Mobile, return "Unknown product name: " plus the member name.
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
    ''' Returns Object. SKUs often match the registration file name upper-cased without ".drv"
    ''' (dcaut8.drv gives DCAUT8), but not always: Components has dccomp8.drv and DCCOM8. Neither
    ''' value can be derived from the other.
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

            ' Tables and TablesWeb share one SKU, just as they share one registration file.
            Case PluginMode.Tables
                Return "DCDIT8"
            Case PluginMode.TablesWeb
                Return "DCDIT8"

            Case PluginMode.SmartNotes
                Return "DCSNFA8"
            Case PluginMode.TabIndicator
                Return "DCUTTAB"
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

            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function


    ''' <summary>
    ''' Covers fewer modes than the other lookups. Automate, Components, TablesWeb, SmartNotes and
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

            Case PluginMode.Tables
                Return "Gallanex.UI.Impact.Tables.v12"

            Case PluginMode.Exporter
                Return "Gallanex.UI.Exporter.v12"
            Case PluginMode.Undelete
                Return "Gallanex.UI.Undelete.v12"
            Case PluginMode.HistoryButtons
                Return "Gallanex.Custom.HistoryButtons.v12"
            Case PluginMode.TimelineEX
                Return "Timeline Plus for Act!"
            Case Else
                Return "Unknown plugin name: " & PluginMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Modes without a case return the bare member name, e.g. "Mobile", so this lookup never
    ''' returns an "Unknown" message. Tables and TablesWeb both map to ProductNames.Tables.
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
