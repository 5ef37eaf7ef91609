' Defines six exception types that only keep the values handed to their constructors, plus a
' holder class of folder constants, nested enums, name tables and shared lookup functions keyed by
' PluginMode. Each lookup function walks its own Select Case over the same fourteen PluginMode
' members and returns a string: registration file, about page, description, SKU, plugin name or
' product name. Any other mode falls to Case Else and comes back as an explanatory string, not an
' exception, so callers must test the text. Several lookups repeat, as literals, the strings held
' in PluginNames and ProductNames, so an edit to one side has to be made on the other as well.
Imports Gallanex.Common.Utilities.StringUtilities

#Region "Plugin Source Code Version"

Namespace ExceptionCustom
#Region "Global Classes"

    ''' <summary>
    ''' General exception whose text lives only in CustomMessage: neither constructor forwards a
    ''' message to ApplicationException, so Message keeps the framework's default text and handlers
    ''' must read CustomMessage instead.
    ''' </summary>
    Public Class ACTCustomException
        Inherits ApplicationException

        ''' <summary>
        ''' Stays Nothing when the parameterless constructor is used, so code that reads
        ''' CustomMessage has to cope with a null value.
        ''' </summary>
        Private _customMessage As String
        ''' <summary>
        ''' Sets or gets the custom message of the exception
        ''' </summary>
        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property
        ''' <summary>
        ''' Creates a new instance of the ACTCustomException class
        ''' </summary>
        Public Sub New()
            ' Calls the parameterless base constructor explicitly; the one-argument constructor
            ' below reaches the same base constructor implicitly, so both leave the base Message
            ' at its default.
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Creates a new instance of the ACTCustomException class
        ''' </summary>
        Public Sub New(ByVal customMessage As String)
            ' Me is required here because VB names are case-insensitive: the parameter
            ' customMessage hides the property CustomMessage, and without Me the line would assign
            ' the parameter to itself and leave the field Nothing.
            Me.CustomMessage = customMessage
        End Sub
    End Class
    ''' <summary>
    ''' Carries a message plus the names of a field and a table in separate properties, so a handler
    ''' can read both names without parsing any text.
    ''' </summary>
    Public Class ACTFieldNotFound
        Inherits ApplicationException

        Private _customMessage As String
        ''' <summary>
        ''' All three fields start as Nothing and are filled only by the three-argument constructor
        ''' or the property setters.
        ''' </summary>
        Private _FieldName As String
        Private _TableName As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Property FieldName() As String
            Get
                Return _FieldName
            End Get
            Set(ByVal Value As String)
                _FieldName = Value
            End Set
        End Property

        Public Property TableName() As String
            Get
                Return _TableName
            End Get
            Set(ByVal Value As String)
                _TableName = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Arguments are positional in the order message, field, table; all three are String, so
        ''' swapping Fieldname and TableName at a call site compiles without warning.
        ''' </summary>
        Public Sub New(ByVal customMessage As String, ByVal Fieldname As String, ByVal TableName As String)
            Me.CustomMessage = customMessage
            ' As with CustomMessage, Me picks the property: Fieldname and FieldName are the same
            ' identifier to VB, and the parameter TableName on the next line also hides its
            ' property.
            Me.FieldName = Fieldname
            Me.TableName = TableName
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as ACTCustomException, with one CustomMessage property filled only by the
    ''' one-argument constructor; the four classes after it repeat that shape, each as a separate
    ''' type so that a Catch clause can pick out one null case.
    ''' </summary>
    Public Class ACTObjectIsNull
        Inherits ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            ' Me keeps the assignment on the property; an unqualified CustomMessage here would
            ' resolve to the parameter.
            Me.CustomMessage = customMessage
        End Sub
    End Class

    ''' <summary>
    ''' Derives straight from ApplicationException, not from ACTObjectIsNull, so a Catch for
    ''' ACTObjectIsNull does not take it, while a Catch for ApplicationException takes every one of
    ''' these classes.
    ''' </summary>
    Public Class ACTContactIsNull
        Inherits ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            ' Only this constructor sets the message; New() leaves CustomMessage as Nothing.
            Me.CustomMessage = customMessage
        End Sub
    End Class

    ''' <summary>
    ''' Separate type for the activity case; its message is reached through CustomMessage, not
    ''' Message.
    ''' </summary>
    Public Class ACTActivityIsNull
        Inherits ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    ''' <summary>
    ''' Separate type for the entity-descriptor case, with the same single-property layout as the
    ''' classes above.
    ''' </summary>
    Public Class ACTEntityDescriptorIsNull
        Inherits ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    ''' <summary>
    ''' Separate type for the entity-manager case; as with its siblings, the base Message is never
    ''' set from the argument.
    ''' </summary>
    Public Class ACTEntityManagerIsNull
        Inherits ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal Value As String)
                _customMessage = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class
#End Region
End Namespace


''' <summary>
''' Sits outside the ExceptionCustom namespace, so its nested enums and classes are reached as
''' GallanexEnums.PluginMode and so on without importing that namespace.
''' </summary>
Public Class GallanexEnums

    ''' <summary>
    ''' Bare relative folder name with no separator at either end, unlike the two folder constants
    ''' that follow it.
    ''' </summary>
    Public Const ACTPluginFolder As String = "Plugins"
    ''' <summary>
    ''' Ends with a backslash and has no leading one, so a file name can be appended directly, and
    ''' Path.Combine keeps whatever base path it is given first.
    ''' </summary>
    Public Const GallanexSupportFolder As String = "Gallanex Impact V4\"
    ''' <summary>
    ''' Begins with the same segment as ACTPluginFolder, so joining ACTPluginFolder with this value
    ''' gives Plugins\Plugins\ followed by the rest, with the first segment doubled.
    ''' </summary>
    Public Const GallanexPluginFolder As String = "Plugins\Gallanex Computing\"
    Public Const GallanexGridExRootTableTag As String = "TEST|"
    ''' <summary>
    ''' Starts with a backslash. Path.Combine treats a second argument that begins with a
    ''' separator as rooted and drops the first one, so Path.Combine("C:\Data",
    ''' GallanexSupplimentalFolder) gives "\Gallanex\Toolkit\". Join it by concatenation or trim
    ''' the leading separator first.
    ''' </summary>
    Public Const GallanexSupplimentalFolder As String = "\Gallanex\Toolkit\"

#Region "Enums"
    ''' <summary>
    ''' No explicit values, so Both is 0 and also the default of an unset variable; Details is 1 and
    ''' List is 2.
    ''' </summary>
    Public Enum SplitterMode
        Both
        Details
        List
    End Enum
    ''' <summary>
    ''' DemoMode is 0, so an unset ProductMode reads as DemoMode; the two failure states are
    ''' negative, so a test such as value &lt; 0 picks out Expired and Unregistered together.
    ''' </summary>
    Public Enum ProductMode
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

    ''' <summary>
    ''' ByPassed is 0, so an unset ApplicationMode variable is ByPassed, not Runtime.
    ''' </summary>
    Public Enum ApplicationMode
        Runtime = 1 'Production
        Designer = 2 'Development
        ByPassed = 0 'For read-only classes such as bitmaps for ComboBox mapping public names.
    End Enum

    ''' <summary>
    ''' Only the last member has an explicit value: SideKick is 0, ACTApplication 1, ACTDashBoard 2,
    ''' and ACTOutLook is also 2, so the two compare equal, a Select Case cannot tell them apart,
    ''' and ToString on 2 may give either name.
    ''' </summary>
    Public Enum HostApplicationType
        SideKick
        ACTApplication
        ACTDashBoard
        ACTOutLook = 2
    End Enum

    ''' <summary>
    ''' Powers of two, so values can be combined with Or: Contact Or Company gives 5, which matches
    ''' no single member, and with no Flags attribute ToString prints such a mix as the number 5.
    ''' </summary>
    Public Enum ParentEntity
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum

    ''' <summary>
    ''' Defines the view mode
    ''' </summary>
    Public Enum EntityViewMode
        ''' <summary>
        ''' Implicit numbering runs from CustomMode 0 to DesignMode 9, so CustomMode is the default
        ''' of an unset variable and inserting a member shifts every value after it.
        ''' </summary>
        CustomMode
        CalendarMode
        DetailsViewMode
        ListViewMode
        DashBoardMode
        OutLookControl
        StandAlone
        ListAlone
        PickList
        DesignMode
    End Enum

    ''' <summary>
    ''' An enum that lists all of the different integrated plugin.
    ''' </summary>
    Public Enum PluginMode
        ''' <summary>
        ''' Values have gaps between them; the shared Get functions below map only the fourteen
        ''' members from Impact to DashBoard, so TabIndicator, Stellar, CreateMultipleActivities and
        ''' SmartNotes reach their Case Else branches.
        ''' </summary>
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
        TabIndicator = 1001
        Stellar = 1002
        CreateMultipleActivities = 1003
        SmartNotes = 1004
    End Enum

    ''' <summary>
    ''' Numbered 0 to 3, unlike ParentEntity and EntityTabMode, where Company is 4; converting
    ''' between them needs an explicit mapping, since CType of ParentEntity.Company gives 4, which
    ''' has no name here.
    ''' </summary>
    Public Enum ACTParentEntityMode
        Contact = 0
        Company = 1
        Group = 2
        Opportunity = 3
    End Enum
    Public Enum EntityTabMode
        ''' <summary>
        ''' Same values as ParentEntity plus None, which is 0 and therefore the default of an unset
        ''' variable.
        ''' </summary>
        None = 0
        Contact = 1
        Group = 2
        Company = 4
        Opportunity = 8
    End Enum

    ''' <summary>
    ''' Defines the dashboard mode.
    ''' </summary>
    Public Enum EntityDashboardMode
        None = -1
        ''' <summary>
        ''' With no explicit values, these three count on from None: ListView is 0, ChartControl 1
        ''' and PivotTable 2.
        ''' </summary>
        ListView
        ChartControl
        PivotTable
        ' The modes Dashboards.v4's components use (numbered apart from the ones above; the components
        ' store their own codes for them).
        NULL = -2
        ''' <summary>
        ''' The explicit 3 to 6 keep these apart from ListView through PivotTable (0 to 2), None
        ''' (-1) and NULL (-2), so all nine values differ; a new member added after PivotChart with
        ''' no value would get 7.
        ''' </summary>
        Gridex = 3
        Chart = 4
        PivotGrid = 5
        PivotChart = 6
    End Enum

    Public Enum ActivityStatusMode
        ''' <summary>
        ''' AllActivities is 0, so an unset status variable means all activities, not only open
        ''' ones.
        ''' </summary>
        AllActivities
        OnlyOpenActivities
        OnlyClearedActivities
    End Enum
    ''' <summary>
    ''' A list of data connection types
    ''' </summary>
    Public Enum EntityDataMode
        ''' <summary>
        ''' Values are explicit and not contiguous, so a cast from an integer such as 3 or 10 gives
        ''' a value with no name in this enum.
        ''' </summary>
        ACTSDK = 0
        ACTOLEDB1 = 1
        ACTOLEDB2 = 2
        SQLDataBase = 9
        WebService = 99
    End Enum
#End Region

#Region "     SKU Functions "
    ''' <summary>
    ''' Holds the same strings that GetPluginName returns as literals for the fourteen mapped modes;
    ''' entries such as Contact, SideKick or WordAddin have no PluginMode and no lookup function.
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
        ''' <summary>
        ''' Unlike the dotted .v4 names above, this holds the same text as
        ''' ProductNames.ToolkitSmartNotes.
        ''' </summary>
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        'Legacy plugin name of versions 1-2
        Public Const SmartNotes As String = "Smart Notes for ACT!"
        Public Const CommonViews As String = "Gallanex.Common.Views.v4"
        Public Const CodeEditor As String = "Gallanex.Common.CodeEditor.v4"
    End Class


    ''' <summary>
    ''' Holds the same strings that GetProductName returns as literals, for example Impact Suite for
    ''' PluginMode.Impact.
    ''' </summary>
    Public Class ProductNames
        Public Const Impact As String = "Impact Suite"
        Public Const ReportDesigner As String = "Impact Report Designer"
        Public Const Calendar As String = "Impact - Calendar View Plus"
        Public Const CompanyList As String = "Impact - Company List Plus"
        Public Const ContactList As String = "Impact - Contact List Plus"
        Public Const DashBoard As String = "Impact - Dashboard"
        Public Const GroupList As String = "Impact - Group List Plus"
        Public Const HistoryList As String = "Impact - History List Plus"
        Public Const NotesList As String = "Impact - Notes List Plus"
        Public Const OpportunityList As String = "Impact - Opportunity List Plus"
        Public Const RelationsList As String = "Impact - Relations List Plus"
        Public Const Tables As String = "Impact - Tables Plus"
        Public Const TaskList As String = "Impact - Task List Plus"
        Public Const ReportsRuntime As String = "Impact - Reports Runtime"
        Public Const TablesRuntime As String = "Impact - Tables Runtime"
        Public Const Contact As String = "Impact - Contact Plus"
        Public Const Group As String = "Impact - Group Plus"
        Public Const Company As String = "Impact - Company Plus"
        Public Const Opportunity As String = "Impact - Opportunity Plus"
        Public Const SideKick As String = "SideKick for ACT!"
        Public Const StandAlone As String = "Gallanex Impact StandAlone"
        Public Const WordAddin As String = "Gallanex Impact Word Add-on"
        Public Const ToolkitSmartNotes As String = "Gallanex Impact for SmartNotes"
        ''' <summary>
        ''' Same text as PluginNames.SmartNotes; this and ToolkitSmartNotes are the only entries
        ''' where the two name tables agree.
        ''' </summary>
        Public Const SmartNotes As String = "Smart Notes for ACT!"
        Public Const CommonViews As String = "Impact - Common Views DLL 2011"
        Public Const CodeEditor As String = "Impact - Code Editor 2011"
    End Class

    ''' <summary>
    ''' These names drop the ".v4" suffix used in PluginNames: Impact is "Gallanex.UI.Impact"
    ''' here and "Gallanex.UI.Impact.v4" there.
    ''' </summary>
    Public Class PreferenceFolderNames
        ''' <summary>
        ''' Mixes UI, Views and Common prefixes, so these do not line up member for member with
        ''' PluginNames: DashBoard here sits under Views, while PluginNames.DashBoard sits under
        ''' UI.Impact.
        ''' </summary>
        Public Const Impact As String = "Gallanex.UI.Impact"

        Public Const DashBoard As String = "Gallanex.Views.DashBoard"
        Public Const ContactDetails As String = "Gallanex.Views.ContactDetails"
        Public Const ContactList As String = "Gallanex.Views.ContactList"
        Public Const Group As String = "Gallanex.Views.Group"
        Public Const GroupList As String = "Gallanex.Views.GroupList"
        Public Const Company As String = "Gallanex.Views.Company"
        Public Const CompanyList As String = "Gallanex.Views.CompanyList"
        Public Const Calendar As String = "Gallanex.Views.Calendar"


        Public Const Memory As String = "Gallanex.Common.MemoryManagement"

        Public Const TaskList As String = "Gallanex.Views.TaskList"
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

#Region "     Additional Plugin Routine"
    ''' <summary>
    ''' Lists the same fourteen modes the lookup functions map, but every case body is empty, so a
    ''' call has no effect for any value.
    ''' </summary>
    Private Sub ForTesting(ByVal PluginMode As GallanexEnums.PluginMode)
        Select Case PluginMode

            Case GallanexEnums.PluginMode.Calendar
            Case GallanexEnums.PluginMode.CompanyList
            Case GallanexEnums.PluginMode.ContactList
            Case GallanexEnums.PluginMode.DashBoard
            Case GallanexEnums.PluginMode.GroupList
            Case GallanexEnums.PluginMode.HistoryList
            Case GallanexEnums.PluginMode.Impact
            Case GallanexEnums.PluginMode.NoteList
            Case GallanexEnums.PluginMode.OpportunityList
            Case GallanexEnums.PluginMode.RelationList
            Case GallanexEnums.PluginMode.ReportDesigner
            Case GallanexEnums.PluginMode.ReportRuntime
            Case GallanexEnums.PluginMode.TaskList
            Case GallanexEnums.PluginMode.Tables
        End Select
    End Sub
    ''' <summary>
    ''' Declared with no As clause, so the result is typed Object and holds a String at run time; an
    ''' unmapped mode such as PluginMode.Stellar returns "Unknown product name: Stellar" in place of
    ''' a file name, so a caller building a path must check for that prefix first.
    ''' </summary>
    Public Shared Function GetProductRegistrationFile(ByVal PluginMode As GallanexEnums.PluginMode)
        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "dccvp4.drv"
            Case GallanexEnums.PluginMode.CompanyList
                Return "dccolp4.drv"
            Case GallanexEnums.PluginMode.ContactList
                Return "dcclp4.drv"
            Case GallanexEnums.PluginMode.DashBoard
                Return "dcdash4.drv"
            Case GallanexEnums.PluginMode.GroupList
                Return "dcglp4.drv"
            Case GallanexEnums.PluginMode.HistoryList
                Return "dchlp4.drv"
            Case GallanexEnums.PluginMode.Impact
                Return "dcimp.drv"
            Case GallanexEnums.PluginMode.NoteList
                Return "dcnl4.drv"
            Case GallanexEnums.PluginMode.OpportunityList
                Return "dcolp4.drv"
            Case GallanexEnums.PluginMode.RelationList
                Return "dcrlp4.drv"
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "dcrep4.drv"
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "dccrep4r.drv"
            Case GallanexEnums.PluginMode.TaskList
                Return "dctlp4.drv"
            Case GallanexEnums.PluginMode.Tables
                Return "dcdit4.drv"
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Several modes share the same bare site root and five (Calendar, ContactList, Impact,
    ''' OpportunityList, Tables) have their own page; an unmapped mode returns the Unknown text,
    ''' which a caller should check before opening it as an address.
    ''' </summary>
    Public Shared Function GetProductWebAboutPage(ByVal PluginMode As GallanexEnums.PluginMode)

        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "http://www.addons.example/CalendarViewPlus.aspx"
            Case GallanexEnums.PluginMode.CompanyList
                Return "http://www.addons.example"
            Case GallanexEnums.PluginMode.ContactList
                Return "http://www.addons.example/ACT-Addons-LanraTix.aspx"
            Case GallanexEnums.PluginMode.DashBoard
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.GroupList
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.HistoryList
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.Impact
                Return "http://www.addons.example/ACT-Addons-Impact.aspx"
            Case GallanexEnums.PluginMode.NoteList
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.OpportunityList
                Return "http://www.addons.example/ACT-Addons-OpportunityListPlus.aspx"
            Case GallanexEnums.PluginMode.RelationList
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.TaskList
                Return "http://www.addons.example/"
            Case GallanexEnums.PluginMode.Tables
                Return "http://www.addons.example/ACT-Addons-Tables.aspx"
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Only Calendar and Tables have their own text; the other twelve mapped modes share one
    ''' sentence, so callers cannot use the description to tell those products apart.
    ''' </summary>
    Public Shared Function GetProductDescription(ByVal PluginMode As GallanexEnums.PluginMode)
        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "Calendar View Plus add enhancements to ACT's native calendar views."
            Case GallanexEnums.PluginMode.CompanyList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.ContactList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.DashBoard
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.GroupList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.HistoryList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.Impact
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.NoteList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.OpportunityList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.RelationList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.TaskList
                Return "Add enhancements to ACT's native views."
            Case GallanexEnums.PluginMode.Tables
                Return "Gallanex Impact add dynamic features to ACT! lists and allows users to create custom lists."
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' ReportRuntime's SKU is ReportDesigner's with a .R suffix, the only one that contains a dot;
    ''' like the other lookups, an unmapped mode returns the Unknown product name text in place of a
    ''' SKU.
    ''' </summary>
    Public Shared Function GetProductSKU(ByVal PluginMode As GallanexEnums.PluginMode)

        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "DCCVP4"
            Case GallanexEnums.PluginMode.CompanyList
                Return "DCCOLP4"
            Case GallanexEnums.PluginMode.ContactList
                Return "DCCLP4"
            Case GallanexEnums.PluginMode.DashBoard
                Return "DCDAS4"
            Case GallanexEnums.PluginMode.GroupList
                Return "DCGLP4"
            Case GallanexEnums.PluginMode.HistoryList
                Return "DCHLP4"
            Case GallanexEnums.PluginMode.Impact
                Return "DCIMP4"
            Case GallanexEnums.PluginMode.NoteList
                Return "DCNLP4"
            Case GallanexEnums.PluginMode.OpportunityList
                Return "DCOLP4"
            Case GallanexEnums.PluginMode.RelationList
                Return "DCRLP4"
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "DCREP4"
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "DCREP4.R"
            Case GallanexEnums.PluginMode.TaskList
                Return "DCTLP4"
            Case GallanexEnums.PluginMode.Tables
                Return "DCDIT4"
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Mirrors PluginNames for the fourteen mapped modes, but its fallback begins with "Unknown
    ''' plugin name:" rather than "Unknown product name:", so callers testing for a failed lookup
    ''' must look for this prefix here.
    ''' </summary>
    Public Shared Function GetPluginName(ByVal PluginMode As GallanexEnums.PluginMode)

        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "Gallanex.UI.Impact.Calendar.v4"
            Case GallanexEnums.PluginMode.CompanyList
                Return "Gallanex.UI.Impact.CompanyList.v4"
            Case GallanexEnums.PluginMode.ContactList
                Return "Gallanex.UI.Impact.ContactList.v4"
            Case GallanexEnums.PluginMode.DashBoard
                Return "Gallanex.UI.Impact.DashBoard.v4"
            Case GallanexEnums.PluginMode.GroupList
                Return "Gallanex.UI.Impact.GroupList.v4"
            Case GallanexEnums.PluginMode.HistoryList
                Return "Gallanex.UI.Impact.HistoryList.v4"
            Case GallanexEnums.PluginMode.Impact
                Return "Gallanex.UI.Impact.v4"
            Case GallanexEnums.PluginMode.NoteList
                Return "Gallanex.UI.Impact.NotesList.v4"
            Case GallanexEnums.PluginMode.OpportunityList
                Return "Gallanex.UI.Impact.OpportunityList.v4"
            Case GallanexEnums.PluginMode.RelationList
                Return "Gallanex.UI.Impact.RelationsList.v4"
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "Gallanex.UI.Impact.Reports.v4"
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "Gallanex.UI.Impact.ReportsRuntime.v4"
            Case GallanexEnums.PluginMode.TaskList
                Return "Gallanex.UI.Impact.TaskList.v4"
            Case GallanexEnums.PluginMode.Tables
                Return "Gallanex.UI.Impact.Tables.v4"
            Case Else
                Return "Unknown plugin name: " & PluginMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Mirrors ProductNames for the fourteen mapped modes; PluginMode.DashBoard, for example, gives
    ''' Impact - Dashboard, matching ProductNames.DashBoard, and any other mode gives the Unknown
    ''' product name text.
    ''' </summary>
    Public Shared Function GetProductName(ByVal PluginMode As GallanexEnums.PluginMode)
        Select Case PluginMode
            Case GallanexEnums.PluginMode.Calendar
                Return "Impact - Calendar View Plus"
            Case GallanexEnums.PluginMode.CompanyList
                Return "Impact - Company List Plus"
            Case GallanexEnums.PluginMode.ContactList
                Return "Impact - Contact List Plus"
            Case GallanexEnums.PluginMode.DashBoard
                Return "Impact - Dashboard"
            Case GallanexEnums.PluginMode.GroupList
                Return "Impact - Group List Plus"
            Case GallanexEnums.PluginMode.HistoryList
                Return "Impact - History List Plus"
            Case GallanexEnums.PluginMode.Impact
                Return "Impact Suite"
            Case GallanexEnums.PluginMode.NoteList
                Return "Impact - Notes List Plus"
            Case GallanexEnums.PluginMode.OpportunityList
                Return "Impact - Opportunity List Plus"
            Case GallanexEnums.PluginMode.RelationList
                Return "Impact - Relations List Plus"
            Case GallanexEnums.PluginMode.ReportDesigner
                Return "Impact Report Designer"
            Case GallanexEnums.PluginMode.ReportRuntime
                Return "Impact - Reports Runtime"
            Case GallanexEnums.PluginMode.TaskList
                Return "Impact - Task List Plus"
            Case GallanexEnums.PluginMode.Tables
                Return "Impact - Tables Plus"
            Case Else
                Return "Unknown product name: " & PluginMode.ToString
        End Select
    End Function

#End Region


End Class
#End Region
