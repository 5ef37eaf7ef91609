''' <summary>
''' Gathers shared enums and string constants naming the Gallanex plugins and the ACT! entities,
''' view modes, hosts and registration states they deal with, plus stateless lookups that turn a
''' PluginMode into its registration file, about page, description, SKU, coded plugin name or
''' display name. Each lookup is one Select Case that returns a String typed as Object, so calls can
''' come in any order. Unmapped modes get a text built from the mode's ToString, except in the
''' about-page lookup, which falls back to the site root. GetPluginName and GetProductName repeat
''' the PluginNames and ProductNames strings as literals, so edits must touch both places.
''' </summary>
Public Class GallanexEnumorators

    ''' <summary>
    ''' The numbers step by ten for the list views, sit at 210 and 211 for reporting and 300 for the
    ''' dashboard, and start at 1001 for the utility modules. The lookups below switch on members,
    ''' not on ranges, so a cast number such as CType(5, PluginMode) matches no Case and takes each
    ''' lookup's fallback.
    ''' </summary>
    Public Enum PluginMode
        Impact = 1
        Tables = 10
        ContactList = 20
        CompanyList = 30
        GroupList = 40
        OpportunityList = 50
        HistoryList = 60
        NoteList = 70
        RelationList = 80
        TaskList = 90
        Calendar = 100
        ReportDesigner = 210
        ReportRuntime = 211
        DashBoard = 300
        ''' <summary>
        ''' The four modes from 1001 up are mapped unevenly by the lookups. SmartNotes is handled by
        ''' all six, TabIndicator and CreateMultipleActivities only by GetProductSKU, and Stellar by
        ''' none, so Stellar always gets the fallback text.
        ''' </summary>
        TabIndicator = 1001
        Stellar = 1002
        CreateMultipleActivities = 1003
        SmartNotes = 1004
    End Enum

    Private Sub ForTesting(ByVal PluginMode As PluginMode)

        Select Case PluginMode

            Case PluginMode.Calendar
            Case PluginMode.CompanyList
            Case PluginMode.ContactList
            Case PluginMode.DashBoard
            Case PluginMode.GroupList
            Case PluginMode.HistoryList
            Case PluginMode.Impact
            Case PluginMode.NoteList
            Case PluginMode.OpportunityList
            Case PluginMode.RelationList
            Case PluginMode.ReportDesigner
            Case PluginMode.ReportRuntime
            Case PluginMode.TaskList
            Case PluginMode.Tables


        End Select

    End Sub

#Region " ACT Constants "

    Public Enum ApplicationMode
        ByPassed = 0
        Runtime = 1
        Designer = 2
    End Enum

    ''' <summary>
    ''' The values are not consecutive (0, 1, 2, 9, 99), so a stored integer cast to this type, for
    ''' example CType(5, EntityDataMode), succeeds yet names no member; check such values with
    ''' Enum.IsDefined before relying on them.
    ''' </summary>
    Public Enum EntityDataMode
        ACTSDK = 0
        ACTOLEDB1 = 1
        ACTOLEDB2 = 2
        SQLDataBase = 9
        WebService = 99
    End Enum

    Public Enum EntitySQLStandard
        ANSI92 = 0
        ANSI99 = 1
    End Enum

    ''' <summary>
    ''' Each nonzero member is a distinct power of two, so an Or of members gives a unique integer,
    ''' for example Contact Or Company = 5. Without a Flags attribute, ToString of such a
    ''' combination prints the number 5 rather than member names.
    ''' </summary>
    Public Enum EntityTabMode
        None = 0
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum

    Public Enum ActivityStatusMode
        AllActivities = 0
        OnlyOpenActivities = 1
        OnlyClearedActivities = 2
    End Enum

    Public Enum HostApplicationType
        SideKick = 0
        ACTApplication = 1
        ACTDashBoard = 2
        ACTOutLook = 2
    End Enum

    ''' <summary>
    ''' Parent Entity does not include History, Notes, Attachements.
    ''' </summary>
    Public Enum ParentEntity
        ''' <summary>
        ''' These bit values differ from ACTParentEntityMode, where Company is 1 and Group is 2, so
        ''' convert between the two enums by member name. Casting the integer 4 gives Company here
        ''' but matches no member of ACTParentEntityMode.
        ''' </summary>
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum

    ''' <summary>
    ''' Includes only the ACT! Parent Entities
    ''' </summary>
    Public Enum ACTParentEntityMode
        ''' <summary>
        ''' The first four values equal those of ACTEntityMode, so a value of this enum casts
        ''' straight to ACTEntityMode. The reverse cast is defined only for 0 to 3.
        ''' </summary>
        Contact = 0
        Company = 1
        Group = 2
        Opportunity = 3
    End Enum

    ''' <summary>
    ''' Encompasses all available ACT! Entities.
    ''' </summary>
    Public Enum ACTEntityMode
        Contact = 0
        Company = 1
        Group = 2
        Opportunity = 3
        ''' <summary>
        ''' History and Notes extend past the parent entities at 4 and 5, so casting either to
        ''' ACTParentEntityMode yields a value with no member.
        ''' </summary>
        History = 4
        Notes = 5
    End Enum

    Public Enum EntityViewMode
        CustomMode = 0
        CalendarMode = 1
        DetailsViewMode = 2
        ListViewMode = 3
        DashBoardMode = 4
        OutLookControl = 5
        StandAlone = 6
        ListAlone = 7
        PickList = 8
        DesignMode = 9
    End Enum

    Public Enum EntityDashboardMode
        ''' <summary>
        ''' None is -1, so a field of this type left at its default of 0 reads as ListView, not
        ''' None.
        ''' </summary>
        None = -1
        ListView = 0
        ChartControl = 1
        PivotTable = 2
    End Enum

    Public Enum SessionType
        ''' <summary>
        ''' Unknown is -1, so an unset field of this type defaults to 0, which is PC rather than
        ''' Unknown.
        ''' </summary>
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
    End Enum

    Public Enum SplitterMode
        Both = 0
        Details = 1
        List = 2
    End Enum

    ''' <summary>
    ''' In numeric order Unregistered (-2) &lt; Expired (-1) &lt; DemoMode (0) &lt; Registered (1).
    ''' An unset field defaults to 0, which is DemoMode.
    ''' </summary>
    Public Enum ProductMode
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum
#End Region

#Region " Impact Constants "

    ''' <summary>
    ''' Unlike GallanexPluginFolder, this has no trailing backslash, so appending a file name needs
    ''' Path.Combine or an added separator. GallanexPluginFolder begins with this same segment.
    ''' </summary>
    Public Const ACTPluginFolder As String = "Plugins"

    ''' <summary>
    ''' The trailing backslash lets a file name be appended by plain concatenation, for example
    ''' "Gallanex Impact V4\" &amp; "x.dll".
    ''' </summary>
    Public Const GallanexSupportFolder As String = "Gallanex Impact V4\"
    Public Const GallanexPluginFolder As String = "Plugins\Gallanex Computing\"
    Public Const GallanexGridExRootTableTag As String = "TEST|"
    ''' <summary>
    ''' This starts with a backslash, so it is rooted. Path.Combine(base, GallanexSupplimentalFolder)
    ''' returns only this value and drops base; plain concatenation onto a base that ends in "\"
    ''' gives a doubled separator.
    ''' </summary>
    Public Const GallanexSupplimentalFolder As String = "\Gallanex\Toolkit\"

    ''' <summary>
    ''' Every value here except ToolkitSmartNotes is dotted and ends in .v4; ToolkitSmartNotes holds
    ''' the same text as ProductNames.ToolkitSmartNotes. Member names do not always match
    ''' PluginMode: the NoteList mode corresponds to NotesList, RelationList to RelationsList and
    ''' ReportDesigner to the Reports value.
    ''' </summary>
    Public Class PluginNames
        Public Const Impact As String = "Gallanex.UI.Impact.v4"
        Public Const Calendar As String = "Gallanex.UI.Impact.Calendar.v4"
        Public Const CompanyList As String = "Gallanex.UI.Impact.CompanyList.v4"
        Public Const ContactList As String = "Gallanex.UI.Impact.ContactList.v4"
        Public Const DashBoard As String = "Gallanex.UI.Impact.DashBoard.v4"
        Public Const GroupList As String = "Gallanex.UI.Impact.GroupList.v4"
        Public Const HistoryList As String = "Gallanex.UI.Impact.HistoryList.v4"
        Public Const NotesList As String = "Gallanex.UI.Impact.NotesList.v4"
        Public Const OpportunityList As String = "Gallanex.UI.Impact.OpportunityList.v4"
        Public Const RelationsList As String = "Gallanex.UI.Impact.RelationsList.v4"
        Public Const ReportDesigner As String = "Gallanex.UI.Impact.Reports.v4"
        Public Const Tables As String = "Gallanex.UI.Impact.Tables.v4"
        Public Const TaskList As String = "Gallanex.UI.Impact.TaskList.v4"
        Public Const ReportsRuntime As String = "Gallanex.UI.Impact.ReportsRuntime.v4"
        Public Const TablesRuntime As String = "Gallanex.UI.Impact.TablesRuntime.v4"
        Public Const Contact As String = "Gallanex.UI.Impact.Contact.v4"
        Public Const Group As String = "Gallanex.UI.Impact.Group.v4"
        Public Const Company As String = "Gallanex.UI.Impact.Company.v4"
        Public Const Opportunity As String = "Gallanex.UI.Impact.Opportunity.v4"
        Public Const SideKick As String = "Gallanex.UI.SideKick.v4"
        Public Const StandAlone As String = "Gallanex.UI.Custom.v4"
        Public Const WordAddin As String = "Gallanex.Word.Addon.v4"
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        Public Const SmartNotes As String = "Gallanex.UI.SmartNotes.v4"
        Public Const CommonViews As String = "Gallanex.Common.Views.v4"
        Public Const CodeEditor As String = "Gallanex.Common.CodeEditor.v4"
    End Class

    ''' <summary>
    ''' These are the display texts that GetProductName returns, keyed there by PluginMode rather
    ''' than by these member names. StandAlone, WordAddin and the other members without a PluginMode
    ''' are reachable only through these constants.
    ''' </summary>
    Public Class ProductNames
        Public Const Impact As String = "Impact Suite"
        Public Const ReportDesigner As String = "Impact Report Designer"
        Public Const Calendar As String = "Impact - Calendar View Plus"
        Public Const CompanyList As String = "Impact - Company List Plus"
        Public Const ContactList As String = "Impact - Contact List Plus"
        Public Const DashBoard As String = "Impact - Dashboard Plus"
        Public Const GroupList As String = "Impact - Group List Plus"
        Public Const HistoryList As String = "Impact - History List Plus"
        Public Const NotesList As String = "Impact - Notes List Plus"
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
        Public Const CommonViews As String = "Impact - Common Views DLL 2011"
        Public Const CodeEditor As String = "Impact - Code Editor 2011"
    End Class

    ''' <summary>
    ''' Unlike PluginNames these carry no version suffix and no path separator. Several, such as
    ''' Memory, Email, QuickBooks and ImportEngine, have no PluginMode member, so no function here
    ''' maps a mode to them.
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
    End Class

#End Region


    ''' <summary>
    ''' Maps the fifteen modes that have a product file to its .drv name. TabIndicator, Stellar and
    ''' CreateMultipleActivities, and any undefined number, fall to Case Else.
    ''' </summary>
    Public Shared Function GetProductRegistrationFile(ByVal PluginMode As PluginMode) As Object

        ' The parameter shares its type's name, so PluginMode.Calendar in each Case resolves to
        ' the enum constant, while PluginMode.ToString in Case Else reads the value passed in.
        Select Case PluginMode

            Case PluginMode.Calendar : Return "dccvp4.drv"
            Case PluginMode.CompanyList : Return "dccolp4.drv"
            Case PluginMode.ContactList : Return "dcclp4.drv"
            Case PluginMode.DashBoard : Return "dcdash4.drv"
            Case PluginMode.GroupList : Return "dcglp4.drv"
            Case PluginMode.HistoryList : Return "dchlp4.drv"
            Case PluginMode.Impact : Return "dcimp.drv"
            Case PluginMode.NoteList : Return "dcnl4.drv"
            Case PluginMode.OpportunityList : Return "dcolp4.drv"
            Case PluginMode.RelationList : Return "dcrlp4.drv"
            Case PluginMode.ReportDesigner : Return "dcrep4.drv"
            Case PluginMode.ReportRuntime : Return "dccrep4r.drv"
            Case PluginMode.TaskList : Return "dctlp4.drv"
            Case PluginMode.Tables : Return "dcdit4.drv"
            Case PluginMode.SmartNotes : Return "dcsnfa.drv"

            Case Else
                ' The text is returned rather than thrown, so callers must check the prefix to
                ' tell it from a file name. Stellar gives "Unknown product name: Stellar" and
                ' CType(5, PluginMode) gives "Unknown product name: 5".
                Return "Unknown product name: " & PluginMode.ToString

        End Select

    End Function

    ''' <summary>
    ''' Only Calendar, ContactList, Impact, OpportunityList and Tables map to a dedicated page.
    ''' Every other mode, undefined values included, gets the site root, so this lookup never
    ''' returns an Unknown text.
    ''' </summary>
    Public Shared Function GetProductWebAboutPage(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode

            Case PluginMode.Calendar : Return "http://www.addons-vendor.example/CalendarViewPlus.aspx"
            Case PluginMode.CompanyList : Return "http://www.addons-vendor.example"
            Case PluginMode.ContactList : Return "http://www.addons-vendor.example/ACT-Addons-LanraTix.aspx"
            Case PluginMode.DashBoard : Return "http://www.addons-vendor.example/"
            Case PluginMode.GroupList : Return "http://www.addons-vendor.example/"
            Case PluginMode.HistoryList : Return "http://www.addons-vendor.example/"
            Case PluginMode.Impact : Return "http://www.addons-vendor.example/ACT-Addons-Impact.aspx"
            Case PluginMode.NoteList : Return "http://www.addons-vendor.example/"
            Case PluginMode.OpportunityList : Return "http://www.addons-vendor.example/ACT-Addons-OpportunityListPlus.aspx"
            Case PluginMode.RelationList : Return "http://www.addons-vendor.example/"
            Case PluginMode.ReportDesigner : Return "http://www.addons-vendor.example/"
            Case PluginMode.ReportRuntime : Return "http://www.addons-vendor.example/"
            Case PluginMode.TaskList : Return "http://www.addons-vendor.example/"
            Case PluginMode.Tables : Return "http://www.addons-vendor.example/ACT-Addons-Tables.aspx"
            Case PluginMode.SmartNotes : Return "http://www.addons-vendor.example/"

            Case Else : Return "http://www.addons-vendor.example/"

        End Select

    End Function


    ''' <summary>
    ''' Calendar, Tables and SmartNotes have their own texts, and the other twelve mapped modes
    ''' share one generic sentence. Unmapped modes get the same Unknown text as in
    ''' GetProductRegistrationFile.
    ''' </summary>
    Public Shared Function GetProductDescription(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode

            Case PluginMode.Calendar : Return "Calendar View Plus add enhancements to ACT's native calendar views."
            Case PluginMode.CompanyList : Return "Add enhancements to ACT's native views."
            Case PluginMode.ContactList : Return "Add enhancements to ACT's native views."
            Case PluginMode.DashBoard : Return "Add enhancements to ACT's native views."
            Case PluginMode.GroupList : Return "Add enhancements to ACT's native views."
            Case PluginMode.HistoryList : Return "Add enhancements to ACT's native views."
            Case PluginMode.Impact : Return "Add enhancements to ACT's native views."
            Case PluginMode.NoteList : Return "Add enhancements to ACT's native views."
            Case PluginMode.OpportunityList : Return "Add enhancements to ACT's native views."
            Case PluginMode.RelationList : Return "Add enhancements to ACT's native views."
            Case PluginMode.ReportDesigner : Return "Add enhancements to ACT's native views."
            Case PluginMode.ReportRuntime : Return "Add enhancements to ACT's native views."
            Case PluginMode.TaskList : Return "Add enhancements to ACT's native views."
            Case PluginMode.Tables : Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case PluginMode.SmartNotes : Return "Add sticky and smart notes to contacts."

            Case Else
                Return "Unknown product name: " & PluginMode.ToString

        End Select

    End Function

    ''' <summary>
    ''' Covers seventeen modes, the widest mapping here, because it adds TabIndicator and
    ''' CreateMultipleActivities. A SKU is not always the upper-cased registration file name:
    ''' Calendar gives DCCVP4 and dccvp4.drv, but DashBoard gives DCDAS4 against dcdash4.drv and
    ''' ReportRuntime gives DCREP4.R against dccrep4r.drv, so neither can be derived from the other.
    ''' </summary>
    Public Shared Function GetProductSKU(ByVal PluginMode As PluginMode) As Object

        Select Case PluginMode

            Case PluginMode.Calendar : Return "DCCVP4"
            Case PluginMode.CompanyList : Return "DCCOLP4"
            Case PluginMode.ContactList : Return "DCCLP4"
            Case PluginMode.DashBoard : Return "DCDAS4"
            Case PluginMode.GroupList : Return "DCGLP4"
            Case PluginMode.HistoryList : Return "DCHLP4"
            Case PluginMode.Impact : Return "DCIMP4"
            Case PluginMode.NoteList : Return "DCNLP4"
            Case PluginMode.OpportunityList : Return "DCOLP4"
            Case PluginMode.RelationList : Return "DCRLP4"
            Case PluginMode.ReportDesigner : Return "DCREP4"
            Case PluginMode.ReportRuntime : Return "DCREP4.R"
            Case PluginMode.TaskList : Return "DCTLP4"
            Case PluginMode.Tables : Return "DCDIT4"
            Case PluginMode.SmartNotes : Return "DCSNFA4"
            Case PluginMode.TabIndicator : Return "DCIMUTAB"
            Case PluginMode.CreateMultipleActivities : Return "DCUTCRACT"

            Case Else
                Return "Unknown product name: " & PluginMode.ToString

        End Select

    End Function

    ''' <summary>
    ''' These are the official coded names.
    ''' </summary>
    Public Shared Function GetPluginName(ByVal PluginMode As PluginMode) As Object

        ' NoteList returns the NotesList text and RelationList the RelationsList text. The
        ' fallback here begins "Unknown plugin name:" rather than "Unknown product name:", so code
        ' that detects failures by prefix must check for both.
        Select Case PluginMode

            Case PluginMode.Calendar : Return "Gallanex.UI.Impact.Calendar.v4"
            Case PluginMode.CompanyList : Return "Gallanex.UI.Impact.CompanyList.v4"
            Case PluginMode.ContactList : Return "Gallanex.UI.Impact.ContactList.v4"
            Case PluginMode.DashBoard : Return "Gallanex.UI.Impact.DashBoard.v4"
            Case PluginMode.GroupList : Return "Gallanex.UI.Impact.GroupList.v4"
            Case PluginMode.HistoryList : Return "Gallanex.UI.Impact.HistoryList.v4"
            Case PluginMode.Impact : Return "Gallanex.UI.Impact.v4"
            Case PluginMode.NoteList : Return "Gallanex.UI.Impact.NotesList.v4"
            Case PluginMode.OpportunityList : Return "Gallanex.UI.Impact.OpportunityList.v4"
            Case PluginMode.RelationList : Return "Gallanex.UI.Impact.RelationsList.v4"
            Case PluginMode.ReportDesigner : Return "Gallanex.UI.Impact.Reports.v4"
            Case PluginMode.ReportRuntime : Return "Gallanex.UI.Impact.ReportsRuntime.v4"
            Case PluginMode.TaskList : Return "Gallanex.UI.Impact.TaskList.v4"
            Case PluginMode.Tables : Return "Gallanex.UI.Impact.Tables.v4"
            Case PluginMode.SmartNotes : Return "Gallanex.UI.SmartNotes.v4"

            Case Else
                Return "Unknown plugin name: " & PluginMode.ToString

        End Select

    End Function

    ''' <summary>
    ''' This is only for display!
    ''' </summary>
    Public Shared Function GetProductName(ByVal PluginMode As PluginMode) As Object

        ' The fallback is itself readable, for example "Unknown product name: TabIndicator", so an
        ' unmapped mode still shows a sensible label. A caller cannot tell it from a real name
        ' except by that prefix.
        Select Case PluginMode

            Case PluginMode.Calendar : Return "Impact - Calendar View Plus"
            Case PluginMode.CompanyList : Return "Impact - Company List Plus"
            Case PluginMode.ContactList : Return "Impact - Contact List Plus"
            Case PluginMode.DashBoard : Return "Impact - Dashboard Plus"
            Case PluginMode.GroupList : Return "Impact - Group List Plus"
            Case PluginMode.HistoryList : Return "Impact - History List Plus"
            Case PluginMode.Impact : Return "Impact Suite"
            Case PluginMode.NoteList : Return "Impact - Notes List Plus"
            Case PluginMode.OpportunityList : Return "Impact - Opportunity Plus"
            Case PluginMode.RelationList : Return "Impact - Relations List Plus"
            Case PluginMode.ReportDesigner : Return "Impact Report Designer"
            Case PluginMode.ReportRuntime : Return "Impact - Reports Runtime Module"
            Case PluginMode.TaskList : Return "Impact - Task List Plus"
            Case PluginMode.Tables : Return "Impact - Tables Plus"
            Case PluginMode.SmartNotes : Return "Smart Notes"

            Case Else
                Return "Unknown product name: " & PluginMode.ToString

        End Select

    End Function

End Class
