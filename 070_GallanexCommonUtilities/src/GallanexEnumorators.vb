''' <summary>
''' Holds shared constants, enumerations and lookup functions for a family of plugins. These include
''' folder path fragments, enums for host, session, entity, view, data-source and licensing states,
''' and three nested classes of string constants. The Shared Get functions each take a PluginMode
''' and map it through a Select Case to a display name, product code, plugin identifier,
''' registration file name, web page or description. All of them except GetPluginName match on the
''' enum's numeric values and return literal text rather than the nested constants. Adding or
''' renumbering a PluginMode member therefore means editing each function separately. There are no
''' fields or state; every member is a constant, a type or a stateless function.
''' </summary>
Public Class GallanexEnumorators
    'note: the next 2 Folder names are for the ACT db
    Public Const ACTPluginFolder As String = "\Plugins\"
    ''' <summary>
    ''' Both of these folder names begin and end with a backslash. They append to a root path that
    ''' has no trailing separator, and a file or folder name can follow them directly.
    ''' </summary>
    Public Const GallanexSupportFolder As String = "\Gallanex Impact V5\"
    ''' <summary>
    ''' Resolves at compile time to "\Plugins\Gallanex Computing\".
    ''' </summary>
    Public Const GallanexPluginFolder As String = ACTPluginFolder & "Gallanex Computing\"
    Public Const GallanexGridExRootTableTag As String = "TEST|"
    'note: the next 2 Folder names are for the app/server
    Public Const GallanexSupplimentalFolder As String = "\Gallanex\Toolkit\"
    ''' <summary>
    ''' The layout folder names have no leading backslash and end with one, so they append straight
    ''' onto a path ending in "\". For example, GallanexSupplimentalFolder &amp;
    ''' GallanexChartLayoutFolder gives "\Gallanex\Toolkit\_Chart Layouts\".
    ''' </summary>
    Public Const GallanexComponentLayoutFolder As String = "_Component Layouts\"
    Public Const GallanexChartLayoutFolder As String = "_Chart Layouts\"
    Public Const GallanexPivotLayoutFolder As String = "_Pivot Layouts\"
    Public Const GallanexGaugeLayoutFolder As String = "_Gauge Layouts\"
    Public Const GallanexGridExLayoutFolder As String = "_Grid Layouts\"
    Public Const GallanexDashboardLayoutFolder As String = "_Dashboard Layouts\"
    ''' <summary>
    ''' Values are implicit from zero: SideKick 0, ACTApplication 1, ACTDashBoard 2. ACTOutLook is
    ''' set explicitly to 2, the same value as ACTDashBoard. The two are therefore equal as values:
    ''' a comparison or Select Case cannot tell them apart, and ToString on that value may return
    ''' either name.
    ''' </summary>
    Public Enum HostApplicationType
        SideKick
        ACTApplication
        ACTDashBoard
        ACTOutLook = 2
    End Enum
    ''' <summary>
    ''' Numbered 0, 1 and 2 in declaration order, so Automatic is the default for an uninitialised
    ''' field of this type.
    ''' </summary>
    Public Enum VirtualMode
        Automatic
        AlwaysON
        ALwaysOFF
    End Enum
    ''' <summary>
    ''' Unknown is fixed at -1, so the members after it count up from 0: PC 0, TerminalServer 1, and
    ''' 2 for the last. A field left at its default of 0 reads as PC, not Unknown.
    ''' </summary>
    Public Enum SessionType
        Unknown = -1
        PC
        TerminalServer
        Citrix
    End Enum
    ''' <summary>
    ''' Each value is a distinct power of two, so members can be combined with Or and tested with
    ''' And. For example, Contact Or Company is 5, and (5 And Group) is 0. The enum has no Flags
    ''' attribute, so ToString on a combined value such as 5 gives the digits "5" rather than member
    ''' names.
    ''' </summary>
    Public Enum ParentEntity
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum
    ''' <summary>
    ''' Uses the same bit values as ParentEntity, with None as 0 for no bits set. A value can be
    ''' converted between the two by casting, and nothing is lost for any single member.
    ''' </summary>
    Public Enum EntityTabMode
        None
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum
    Public Enum ApplicationMode
        ByPassed
        Runtime
        Designer
    End Enum
    ''' <summary>
    ''' The values run 0 to 3 up to ListView, then jump to 5 for OutLookControl. StandAlone,
    ''' ListAlone, PickList and Design continue implicitly as 6, 7, 8 and 9. No member has the value
    ''' 4.
    ''' </summary>
    Public Enum EntityViewMode
        Custom
        Calendar
        DetailsView
        ListView
        OutLookControl = 5
        StandAlone
        ListAlone
        PickList
        Design
    End Enum
    ''' <summary>
    ''' The first three members are 0, 1 and 2. SQLDataBase is fixed at 9 and WebService at 99, so
    ''' code storing these as integers sees gaps between the groups.
    ''' </summary>
    Public Enum EntityDataMode
        ACTSDK
        ACTOLEDB1
        ACTOLEDB2
        SQLDataBase = 9
        WebService = 99
    End Enum
    Public Enum SplitterMode
        Both
        Details
        List
    End Enum
    Public Enum DesignModeDashboard
        All
        Filter
        Designer
    End Enum
    ''' <summary>
    ''' All is -1, so it sits outside the 0 to 3 range of the single styles. Code that indexes
    ''' arrays by this enum has to handle All separately.
    ''' </summary>
    Public Enum ComponentStyle
        All = -1
        List = 0
        Chart = 1
        Pivot = 2
        Gauge = 3
    End Enum
    ''' <summary>
    ''' DemoMode takes 0 implicitly because it is first, and Registered is 1. Expired is -1 and
    ''' Unregistered is -2. So only Registered is positive, and a default-initialised field reads as
    ''' DemoMode.
    ''' </summary>
    Public Enum ProductMode

        DemoMode
        Registered = 1
        Expired = -1
        Unregistered = -2

    End Enum
    Public Enum EntitySQLStandard

        ANSI92
        ANSI99

    End Enum
    'Note:Added new enumerator
    Public Enum ActivityStatusMode
        AllActivities
        OnlyOpenActivities
        OnlyClearedActivities
    End Enum
    'Note:Added new enumerator
    Public Enum ACTParentEntityMode
        Contact
        Company
        Group
        Opportunity
    End Enum
    ''' <summary>
    ''' Each numeric value is the key that the Get functions below test with integer Case labels.
    ''' Changing a number here silently changes which text those functions return, except in
    ''' GetPluginName. The numbers form groups: 1, the tens 10 to 90, 100, 210 to 212, 300, 400,
    ''' 1000 to 1004, 2000 and 3000.
    ''' </summary>
    Public Enum PluginMode
        Impact = 1
        Tables = 10
        TablesWeb = 11
        ContactList = 20
        CompanyList = 30
        GroupList = 40
        OpportunityList = 50
        HistoryList = 60
        NoteList = 70
        RelationList = 80
        TaskList = 90
        Calendar = 100
        ReportDesigner = 210 '2XX = IN-APP
        ReportRuntime = 211
        QueryDesigner = 212
        DashBoard = 300
        Components = 400 'addons
        ProjectImpact = 1000
        TabIndicator = 1001
        Stellar = 1002
        CreateMultipleActivities = 1003
        SmartNotes = 1004
        Exporter = 2000
        HistoryButtons = 3000
    End Enum

    ''' <summary>
    ''' Holds string constants only and is never instantiated. Impact here is the same text as
    ''' PluginNames.Impact without the trailing ".v5". Most of the other values use a different
    ''' middle segment from their PluginNames counterparts.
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
        Public Const ProjectImpact As String = "Gallanex.UI.ProjectImpact"
    End Class

    ''' <summary>
    ''' Most values follow a dotted pattern ending in ".v5". GetPluginName returns these constants
    ''' directly, so editing one here changes that function's result too.
    ''' </summary>
    Public Class PluginNames
        Public Const Impact As String = "Gallanex.UI.Impact.v5"
        Public Const Calendar As String = "Gallanex.UI.Impact.Calendar.v5"
        Public Const CompanyList As String = "Gallanex.UI.Impact.CompanyList.v5"
        Public Const ContactList As String = "Gallanex.UI.Impact.ContactList.v5"
        Public Const DashBoard As String = "Gallanex.UI.Impact.DashBoard.v5"
        Public Const GroupList As String = "Gallanex.UI.Impact.GroupList.v5"
        Public Const HistoryList As String = "Gallanex.UI.Impact.HistoryList.v5"
        Public Const NotesList As String = "Gallanex.UI.Impact.NotesList.v5"
        Public Const OpportunityList As String = "Gallanex.UI.Impact.OpportunityList.v5"
        Public Const RelationsList As String = "Gallanex.UI.Impact.RelationsList.v5"
        Public Const ReportDesigner As String = "Gallanex.UI.Impact.Reports.v5"
        Public Const QueryDesigner As String = "Gallanex.UI.Impact.Query.v5"
        Public Const Tables As String = "Gallanex.UI.Impact.Tables.v5"
        Public Const TaskList As String = "Gallanex.UI.Impact.TaskList.v5"
        Public Const ReportsRuntime As String = "Gallanex.UI.Impact.ReportsRuntime.v5"
        Public Const TablesRuntime As String = "Gallanex.UI.Impact.TablesRuntime.v5"

        Public Const Contact As String = "Gallanex.UI.Impact.Contact.v5"
        Public Const Group As String = "Gallanex.UI.Impact.Group.v5"
        Public Const Company As String = "Gallanex.UI.Impact.Company.v5"
        Public Const Opportunity As String = "Gallanex.UI.Impact.Opportunity.v5"

        Public Const SideKick As String = "Gallanex.UI.SideKick.v5"
        Public Const StandAlone As String = "Gallanex.UI.Custom.v5"
        Public Const WordAddin As String = "Gallanex.Word.Addon.v5"
        ''' <summary>
        ''' Unlike its neighbours, this is not dotted and has no ".v5" suffix. It is identical to
        ''' ProductNames.ToolkitSmartNotes.
        ''' </summary>
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        Public Const SmartNotes As String = "Gallanex.UI.SmartNotes.v5"
        Public Const Exporter As String = "Gallanex.UI.Exporter.v5"
        Public Const CommonViews As String = "Gallanex.Common.Views.v5"
        Public Const CodeEditor As String = "Gallanex.Common.CodeEditor.v5"
        Public Const HistoryButtons As String = "Gallanex.Custom.HistoryButtons.v5"

    End Class
    ''' <summary>
    ''' GetProductName returns literal strings that currently equal many of these constants, but it
    ''' does not reference them. Editing a value here leaves that function's output unchanged, so
    ''' both need changing together.
    ''' </summary>
    Public Class ProductNames
        Public Const Impact As String = "Impact Suite"
        Public Const ReportDesigner As String = "Impact Report Designer"
        Public Const QueryDesigner As String = "Impact Query Designer"
        Public Const Calendar As String = "Impact - Calendar View Plus"
        Public Const Components As String = "Impact - Components Plus"
        Public Const CompanyList As String = "Impact - Company List Plus"
        Public Const ContactList As String = "Impact - Contact List Plus"
        Public Const DashBoard As String = "Impact - Dashboard Plus"
        Public Const GroupList As String = "Impact - Group List Plus"
        Public Const HistoryList As String = "Impact - History List Plus"
        Public Const NotesList As String = "Impact - Notes List Plus"
        ''' <summary>
        ''' OpportunityList and Opportunity hold identical text, so a display name alone cannot
        ''' distinguish the two.
        ''' </summary>
        Public Const OpportunityList As String = "Impact - Opportunity Plus"
        Public Const RelationsList As String = "Impact - Relations List Plus"
        Public Const Tables As String = "Impact - Tables Plus"
        Public Const TaskList As String = "Impact - Task List Plus"
        Public Const ReportsRuntime As String = "Impact - Reports Runtime Module"
        Public Const TablesRuntime As String = "Impact - Tables Runtime Module"

        Public Const Contact As String = "Impact - Contact Plus"
        Public Const Group As String = "Impact - Group Plus"
        Public Const Company As String = "Impact - Company Plus"
        Public Const Opportunity As String = "Impact - Opportunity Plus"


        Public Const SideKick As String = "SideKick 2011 for ACT!"
        Public Const StandAlone As String = "Gallanex Impact StandAlone"
        Public Const WordAddin As String = "Gallanex Impact Word Add-on"
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        Public Const SmartNotes As String = "Smart Notes"
        Public Const ProjectImpact As String = "Project Tracking by Gallanex"
        Public Const TabIndicator As String = "Tab Indicators by Gallanex"
        Public Const Exporter As String = "ACT Exporter"
        Public Const CommonViews As String = "Impact - Common Views DLL 2011"
        Public Const CodeEditor As String = "Impact - Code Editor 2011"
        Public Const HistoryButtons As String = "History Buttons for Act!"

    End Class

    ''' <summary>
    ''' Returns a String typed as Object, so callers need a conversion or late binding to use it as
    ''' text.
    ''' </summary>
    Shared Function GetProductName(ByVal PluginMode As PluginMode) As Object

        ' Each integer Case is compared with the enum's underlying Integer value. For example,
        ' Case 100 matches PluginMode.Calendar, and Case 211 matches ReportRuntime.
        Select Case PluginMode
            Case 100
                Return "Impact - Calendar View Plus"
            Case 400
                Return "Impact - Components Plus"
            Case 30
                Return "Impact - Company List Plus"
            Case 20
                Return "Impact - Contact List Plus"
            Case 300
                Return "Impact - Dashboard Plus"
            Case 40
                Return "Impact - Group List Plus"
            Case 60
                Return "Impact - History List Plus"
            Case 1
                Return "Impact Suite"
            Case 70
                Return "Impact - Notes List Plus"
            Case 50
                Return "Impact - Opportunity Plus"
            Case 80
                Return "Impact - Relations List Plus"
            Case 210
                Return "Impact Report Designer"
            Case 211
                Return "Impact - Reports Runtime Module"
            Case 212
                Return "Impact Query Designer"
            Case 90
                Return "Impact - Task List Plus"
            Case 10
                Return "Impact - Tables Plus"
            ' TablesWeb (11) deliberately returns the same text as Tables (10). The SKU,
            ' registration file, web page and description functions below pair 10 and 11 the same
            ' way.
            Case 11
                Return "Impact - Tables Plus"
            Case 1004
                Return "Smart Notes"
            Case 1001
                Return "Tab Indicators by Gallanex"
            Case 1000
                Return "Project Tracking by Gallanex"
            Case 2000
                Return "ACT Exporter"
            Case 3000
                Return "History Buttons for Act!"
            ' For a defined member without a case, such as Stellar (1002) or
            ' CreateMultipleActivities (1003), ToString gives the member name, e.g. "Stellar". For
            ' an undefined number such as CType(5, PluginMode), it gives "5". Unlike the functions
            ' below, no prefix is added.
            Case Else
                Return PluginMode.ToString
        End Select


    End Function

    ''' <summary>
    ''' Maps each numeric PluginMode to a short product code, returned as Object holding a String.
    ''' Tables (10) and TablesWeb (11) share a code.
    ''' </summary>
    Shared Function GetProductSKU(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode
            Case 100
                Return "DCCVP5"
            Case 400
                Return "DCCOM5"
            Case 30
                Return "DCCOLP5"
            Case 20
                Return "DCCLP5"
            Case 300
                Return "DCDAS5"
            Case 40
                Return "DCGLP5"
            Case 60
                Return "DCHLP5"
            Case 1
                Return "DCIMP5"
            Case 70
                Return "DCNLP5"
            Case 50
                Return "DCOLP5"
            Case 80
                Return "DCRLP5"
            Case 210
                Return "DCREP5"
            Case 211
                ' ReportRuntime (211) and QueryDesigner (212) return codes ending in ".R".
                ' ReportDesigner (210) returns the same stem as 211 without that suffix.
                Return "DCREP5.R"
            Case 212
                Return "DCQRY5.R"
            Case 90
                Return "DCTLP5"
            Case 10
                Return "DCDIT5"
            Case 11
                Return "DCDIT5"
            Case 1004
                Return "DCSNFA5"
            Case 1001
                Return "DCUTTAB"
            Case 1000
                Return "DCPRJ5"
            ' This is the only lookup with a case for CreateMultipleActivities (1003). The other
            ' functions send it to Case Else.
            Case 1003
                Return "DCUTCRACT"
            Case 2000
                Return "DCUTEXPORT"
            Case 3000
                Return "DCUTHBT"
            ' Stellar (1002) and any undefined value reach here, e.g. "Unknown product name:
            ' Stellar". A caller using the result as a code gets this message text instead.
            Case Else
                Return "Unknown product name: " + PluginMode.ToString()
        End Select


    End Function
    ''' <summary>
    ''' Unlike the functions around it, this matches on PluginMode members, so it keeps working if
    ''' the numbers change. TablesWeb, Components, ProjectImpact, TabIndicator, Stellar and
    ''' CreateMultipleActivities have no case here and fall to Case Else.
    ''' </summary>
    Shared Function GetPluginName(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Calendar
                Return GallanexEnumorators.PluginNames.Calendar
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.CompanyList
                Return GallanexEnumorators.PluginNames.CompanyList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ContactList
                Return GallanexEnumorators.PluginNames.ContactList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.DashBoard
                Return GallanexEnumorators.PluginNames.DashBoard
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.GroupList
                Return GallanexEnumorators.PluginNames.GroupList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.HistoryList
                Return GallanexEnumorators.PluginNames.HistoryList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Impact
                Return GallanexEnumorators.PluginNames.Impact
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.NoteList
                Return GallanexEnumorators.PluginNames.NotesList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.OpportunityList
                Return GallanexEnumorators.PluginNames.OpportunityList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.RelationList
                Return GallanexEnumorators.PluginNames.RelationsList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner
                Return GallanexEnumorators.PluginNames.ReportDesigner
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportRuntime
                Return GallanexEnumorators.PluginNames.ReportsRuntime
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.QueryDesigner
                Return GallanexEnumorators.PluginNames.QueryDesigner
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.TaskList
                Return GallanexEnumorators.PluginNames.TaskList
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Tables
                Return GallanexEnumorators.PluginNames.Tables
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Exporter
                Return GallanexEnumorators.PluginNames.Exporter
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.HistoryButtons
                Return GallanexEnumorators.PluginNames.HistoryButtons
            Case Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.SmartNotes
                Return GallanexEnumorators.PluginNames.SmartNotes
            ' The example from the summary: PluginMode.Stellar returns "Unknown plugin name:
            ' Stellar". An undefined number such as 5 gives "Unknown plugin name: 5".
            Case Else
                Return "Unknown plugin name: " + PluginMode.ToString()
        End Select

    End Function


    ''' <summary>
    ''' Maps each numeric PluginMode to a file name ending in ".drv". Tables (10) and TablesWeb (11)
    ''' share one file, so registering either affects the other.
    ''' </summary>
    Shared Function GetProductRegistrationFile(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode
            Case 100
                Return "dccvp5.drv"
            Case 400
                Return "dccomp5.drv"
            Case 30
                Return "dccolp5.drv"
            Case 20
                Return "dcclp5.drv"
            Case 300
                Return "dcdash5.drv"
            Case 40
                Return "dcglp5.drv"
            Case 60
                Return "dchlp5.drv"
            Case 1
                Return "dcimp5.drv"
            Case 70
                Return "dcnl5.drv"
            Case 50
                Return "dcolp5.drv"
            Case 80
                Return "dcrlp5.drv"
            Case 210
                Return "dcrep5.drv"
            Case 211
                Return "dccrep5r.drv"
            Case 212
                Return "dccqry5r.drv"
            Case 90
                Return "dctlp5.drv"
            Case 10
                Return "dcdit5.drv"
            Case 11
                Return "dcdit5.drv"
            Case 1004
                Return "dcsnfa.drv"
            Case 1001
                Return "dccusttabi.drv"
            Case 1000
                Return "dcprjimp.drv"
            Case 2000
                Return "dcExport.drv"
            Case 3000
                Return "dchbt5.drv"
            ' Stellar (1002) and CreateMultipleActivities (1003) land here. The result is message
            ' text with the "Unknown product name: " prefix rather than a file name, and it is not
            ' a real file.
            Case Else
                Return "Unknown product name: " + PluginMode.ToString()
        End Select


    End Function

    ''' <summary>
    ''' Maps a PluginMode to a web address. Only a few modes get a dedicated page; the rest,
    ''' including Case Else, share the site root.
    ''' </summary>
    Shared Function GetProductWebAboutPage(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode
            Case 100
                Return "http://www.addonvendor.example/CalendarViewPlus.aspx"
            Case 400
                Return "http://www.addonvendor.example"
            Case 30
                Return "http://www.addonvendor.example"
            Case 20
                Return "http://www.addonvendor.example/ACT-Addons-LanraTix.aspx"
            Case 300
                Return "http://www.addonvendor.example/"
            Case 40
                Return "http://www.addonvendor.example/"
            Case 60
                Return "http://www.addonvendor.example/"
            Case 1
                Return "http://www.addonvendor.example/ACT-Addons-Impact.aspx"
            Case 70
                Return "http://www.addonvendor.example/"
            Case 50
                Return "http://www.addonvendor.example/ACT-Addons-OpportunityListPlus.aspx"
            Case 80
                Return "http://www.addonvendor.example/"
            Case 210
                Return "http://www.addonvendor.example/"
            Case 211
                Return "http://www.addonvendor.example/"
            Case 212
                Return "http://www.addonvendor.example/"
            Case 90
                Return "http://www.addonvendor.example/"
            Case 10
                Return "http://www.addonvendor.example/ACT-Addons-Tables.aspx"
            Case 11
                Return "http://www.addonvendor.example/ACT-Addons-Tables.aspx"
            Case 1004
                Return "http://www.addonvendor.example/"
            Case 2000
                Return "http://www.addonvendor.example/"
            Case 1000
                Return "http://www.addonvendor.example/"
            Case 1000
                Return "http://www.addonvendor.example/"
            Case 3000
                Return "http://www.addonvendor.example/"
            ' Because Case Else returns the site root rather than a message, every input,
            ' including undefined numbers, yields a usable address. Callers never need to check
            ' for an error text.
            Case Else
                Return "http://www.addonvendor.example/"
        End Select


    End Function

    ''' <summary>
    ''' Maps a PluginMode to a one-sentence description. Many cases share the same generic sentence,
    ''' so the description cannot be used to tell modes apart.
    ''' </summary>
    Shared Function GetProductDescription(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode
            Case 100
                Return "Calendar View Plus add enhancements to ACT's native calendar views."
            Case 400
                Return "Add lists, charts and pivots to ACT's native views."
            Case 30
                Return "Add enhancements to ACT's native views."
            Case 20
                Return "Add enhancements to ACT's native views."
            Case 300
                Return "Add enhancements to ACT's native views."
            Case 40
                Return "Add enhancements to ACT's native views."
            Case 60
                Return "Add enhancements to ACT's native views."
            Case 1
                Return "Add enhancements to ACT's native views."
            Case 70
                Return "Add enhancements to ACT's native views."
            Case 50
                Return "Add enhancements to ACT's native views."
            Case 80
                Return "Add enhancements to ACT's native views."
            Case 210
                Return "Add enhancements to ACT's native views."
            Case 211
                Return "Add enhancements to ACT's native views."
            Case 212
                Return "Build SQL statements for your ACT! database."
            Case 90
                Return "Add enhancements to ACT's native views."
            Case 10
                Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case 11
                Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case 1004
                Return "Add sticky and smart notes to contacts."
            Case 1001
                Return "Display indicators on the tabs if data exists."
            Case 1000
                Return "Adds a project tracking system."
            Case 2000
                Return "Export recrods to XLS or XML files."
            Case 3000
                Return "Add additional history buttons."
            ' Stellar (1002), CreateMultipleActivities (1003) and any undefined number fall here.
            ' They produce the same "Unknown product name: " prefix used by GetProductSKU, e.g.
            ' "Unknown product name: Stellar".
            Case Else
                Return "Unknown product name: " + PluginMode.ToString()
        End Select


    End Function

    Private Sub ForTesting(ByVal PluginMode As PluginMode)

        Select Case PluginMode
            Case GallanexEnumorators.PluginMode.Calendar
            Case GallanexEnumorators.PluginMode.CompanyList
            Case GallanexEnumorators.PluginMode.ContactList
            Case GallanexEnumorators.PluginMode.DashBoard
            Case GallanexEnumorators.PluginMode.GroupList
            Case GallanexEnumorators.PluginMode.HistoryList
            Case GallanexEnumorators.PluginMode.Impact
            Case GallanexEnumorators.PluginMode.NoteList
            Case GallanexEnumorators.PluginMode.OpportunityList
            Case GallanexEnumorators.PluginMode.RelationList
            Case GallanexEnumorators.PluginMode.ReportDesigner
            Case GallanexEnumorators.PluginMode.ReportRuntime
            Case GallanexEnumorators.PluginMode.QueryDesigner
            Case GallanexEnumorators.PluginMode.TaskList
            Case GallanexEnumorators.PluginMode.Tables
            Case GallanexEnumorators.PluginMode.Exporter
            Case GallanexEnumorators.PluginMode.HistoryButtons

        End Select


    End Sub

End Class
