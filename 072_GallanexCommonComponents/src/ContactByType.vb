' Lists, inside a bordered panel on an Act layout, the contacts related to the contact being
' viewed. These are either contacts whose business email ends with the same domain text as the
' current contact's bound email field, or the other members of the current contact's companies. A
' design-time wizard, reached through RunWizard and LoadPreferences, writes FieldName, the three
' column names and the visibility flags; each of those setters resolves Act field descriptors and
' calls SetColumns to show or hide grid columns. Resolving FieldName also calls AddHandlers, which
' hooks RefreshUI to the host's current-record events, so each record change rebuilds a DataTable
' and binds it to DataGridView1. TableName must hold the right table before FieldName is set,
' because that setter picks the descriptor kind from it, and clicking a cell in the first three
' grid columns opens the matching contact or company.
Imports Gallanex.Common.Classes
Imports Act.Shared.ComponentModel
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports System.ComponentModel
Imports Gallanex.Common.Views
Imports System.ComponentModel.Design

''' <summary>
''' Hosts DataGridView1 and meets IHostControlBoundComponent by returning itself as HostControl.
''' Every lookup and event hookup goes through the host references taken once in the constructor
''' from ActApplication.Instance.
''' </summary>
Public Class ContactByType
    Inherits Panel
    Implements IHostControlBoundComponent

#Region "   Enums"

    ''' <summary>
    ''' Chooses which branch RefreshUI runs and which wizard LoadPreferences opens. Email matches
    ''' contacts by the domain of the current contact's email; Companies lists the other members of
    ''' the current contact's companies.
    ''' </summary>
    Public Enum LookupContactType
        Email
        Companies
    End Enum
#End Region

    ''' <summary>
    ''' Captured from ActApplication.Instance in the constructor. Every event hookup, lookup and
    ''' navigation below goes through these two fields, so they must be set before any property
    ''' setter that resolves descriptors runs.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Defaults to Email, so a newly placed control runs the email wizard and the domain lookup
    ''' unless this is changed.
    ''' </summary>
    Private _lookupContactType As LookupContactType = LookupContactType.Email
    ''' <summary>
    ''' Read only in the Companies branch of RefreshUI. There, 1 takes the contact's primary
    ''' company, 2 its static companies, and 3 static plus dynamic memberships. Any other number
    ''' selects no companies, so the grid stays empty.
    ''' </summary>
    Private _companyOption As Integer = 1
    ''' <summary>
    ''' Decides which of the four descriptor fields the FieldName setter fills and which
    ''' current-record events AddHandlers subscribes to. LoadPreferences may remap it from the
    ''' current view before the wizard opens.
    ''' </summary>
    Private _TableName As ACTData.ACTTableName
    Private _FieldName As String
    Private _Column1Name As String
    Private _Column2Name As String
    Private _Column3Name As String
    ''' <summary>
    ''' Visibility flags for the contact, company and email grid columns, applied by SetColumns. All
    ''' three start True, so those columns show until the wizard says otherwise.
    ''' </summary>
    Private _ContactFieldStatus As Boolean = True
    Private _CompanyFieldStatus As Boolean = True
    Private _EmailFieldStatus As Boolean = True
    Private _FormatString As String
    Private _PreferencesComponent As Preferences_Component
    ''' <summary>
    ''' At most one of these four is filled, by the first FieldName assignment, chosen by TableName.
    ''' RefreshUI reads only ContactFieldDescriptor: it uses it both for the email to match and for
    ''' the email column of each listed row.
    ''' </summary>
    Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Private OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

    ''' <summary>
    ''' One delegate instance, reused by AddHandlers, RemoveHandlers and Me_Disposed. RefreshUI
    ''' takes no parameters, so this relies on Visual Basic's relaxed delegate conversion to fit the
    ''' EventHandler signature.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf Me.RefreshUI
    ''' <summary>
    ''' Descriptors for the three optional display columns, resolved from Column1Name to
    ''' Column3Name. While one is Nothing, SetColumns hides its column and RefreshUI leaves that
    ''' cell empty in every row.
    ''' </summary>
    Private ContactField1 As Act.Framework.Contacts.ContactFieldDescriptor
    Private ContactField2 As Act.Framework.Contacts.ContactFieldDescriptor
    Private ContactField3 As Act.Framework.Contacts.ContactFieldDescriptor

    Private lookupContactList As Act.Framework.Contacts.ContactList = Nothing
    ''' <summary>
    ''' Starts True; RunWizard sets it to True around the wizard and back to False afterwards.
    ''' </summary>
    Private _runDesignerWizard As Boolean = True

    ''' <summary>
    ''' Read at every refresh and by LoadPreferences. A change therefore takes effect on the next
    ''' current-record event without rewiring any handlers.
    ''' </summary>
    <Category("Data"), Browsable(True)> _
    Public Property LookupType() As LookupContactType
        Get
            Return _lookupContactType
        End Get
        Set(ByVal Value As LookupContactType)
            _lookupContactType = Value

        End Set
    End Property

    ''' <summary>
    ''' Stores the number as given, with no range check. A value outside 1 to 3 is kept and later
    ''' matches no case in RefreshUI.
    ''' </summary>
    <Category("Data"), Browsable(True)> _
    Public Property CompanyOption() As Integer
        Get
            Return _companyOption
        End Get
        Set(ByVal Value As Integer)
            _companyOption = Value

        End Set
    End Property

    ''' <summary>
    ''' Shadows any inherited member of the same name. Set this before FieldName, because the
    ''' FieldName setter reads it to decide which table's descriptor to look up and which events to
    ''' subscribe.
    ''' </summary>
    <Category("Data"), Browsable(True)>
    Public Shadows Property TableName() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return _TableName
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.ACTData.ACTTableName)
            _TableName = Value

        End Set
    End Property

    ''' <summary>
    ''' Setting this is the only path that reaches AddHandlers. The control therefore refreshes on
    ''' record changes only after a FieldName has been assigned while all four descriptors were
    ''' still Nothing.
    ''' </summary>
    <Category("Data"), Browsable(True), Description("Set the ACT! email field to bind to")> _
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
            Try
                ' Resolution runs once. After any descriptor has been set, later FieldName values
                ' are stored, but no new descriptor is looked up and the handlers are not rewired.
                ' Example: assigning a second email field name leaves ContactFieldDescriptor on
                ' the first field.
                If ContactFieldDescriptor Is Nothing And CompanyFieldDescriptor Is Nothing And GroupFieldDescriptor Is Nothing And OpportunityFieldDescriptor Is Nothing Then
                    ' With TableName Contact, ContactFieldDescriptor is resolved and RefreshUI can
                    ' read it later. The opportunity helper takes the framework first and the
                    ' field name second, in the opposite order to the other three helpers.
                    Select Case TableName
                        Case ACTData.ACTTableName.Contact
                            ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                        Case ACTData.ACTTableName.Company
                            CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(Value, HostFramework)
                        Case ACTData.ACTTableName.Group
                            GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(Value, HostFramework)
                        Case ACTData.ACTTableName.Opportunity
                            OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Value)
                    End Select
                    ' Called even when the lookup returned Nothing, so which events are hooked
                    ' depends only on TableName. If HostApplication is Nothing or the lookup
                    ' throws, the catch logs the error and the name stays stored in _FieldName.
                    AddHandlers()
                End If


            Catch ex As Exception
                LogError.Write(ex, "ListOfComponents:SET_FieldName")
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Each of the three status setters reapplies SetColumns at once, so the grid reflects the new
    ''' flag even before the next refresh.
    ''' </summary>
    Public Property ContactFieldStatus() As Boolean
        Get
            Return _ContactFieldStatus
        End Get
        Set(ByVal Value As Boolean)
            _ContactFieldStatus = Value
            SetColumns()

        End Set
    End Property

    Public Property CompanyFieldStatus() As Boolean
        Get
            Return _CompanyFieldStatus
        End Get
        Set(ByVal Value As Boolean)
            _CompanyFieldStatus = Value
            SetColumns()

        End Set
    End Property

    Public Property EmailFieldStatus() As Boolean
        Get
            Return _EmailFieldStatus
        End Get
        Set(ByVal Value As Boolean)
            _EmailFieldStatus = Value
            SetColumns()
        End Set
    End Property

    ''' <summary>
    ''' Each column-name setter stores the name, resolves a contact field descriptor for it and then
    ''' calls SetColumns, so the header and visibility change at once. Descriptors always come from
    ''' the contact table, whatever TableName holds.
    ''' </summary>
    <Category("Data"), Browsable(True), Description("Set the ACT! field to display")> _
    Public Property Column1Name() As String
        Get
            Return _Column1Name
        End Get
        Set(ByVal Value As String)
            _Column1Name = Value
            Try

                ' In Visual Basic a string compared with Nothing equals the empty string, so both
                ' tests reject the same values. An empty name leaves ContactField1 as it was, so
                ' the column keeps its earlier header and visibility.
                If Value <> Nothing Then
                    If Value <> "" Then
                        ContactField1 = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "ListOfComponents:Column1Name")
            End Try
            ' Runs outside the Try, so the grid is updated even when the descriptor lookup threw
            ' and ContactField1 kept its old value.
            SetColumns()

        End Set
    End Property

    ''' <summary>
    ''' Same flow as Column1Name, feeding ContactField2 and the field2 grid column.
    ''' </summary>
    <Category("Data"), Browsable(True), Description("Set the ACT! field to display")> _
    Public Property Column2Name() As String
        Get
            Return _Column2Name
        End Get
        Set(ByVal Value As String)
            _Column2Name = Value
            Try

                If Value <> Nothing Then
                    If Value <> "" Then
                        ContactField2 = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "ListOfComponents:SET_FieldName")
            End Try
            SetColumns()

        End Set
    End Property

    ''' <summary>
    ''' Same flow as Column1Name, feeding ContactField3 and the field3 grid column.
    ''' </summary>
    <Category("Data"), Browsable(True), Description("Set the ACT! field to display")> _
    Public Property Column3Name() As String
        Get
            Return _Column3Name
        End Get
        Set(ByVal Value As String)
            _Column3Name = Value
            Try

                If Value <> Nothing Then
                    If Value <> "" Then
                        ContactField3 = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "ListOfComponents:SET_FieldName")
            End Try
            SetColumns()
        End Set
    End Property

    ''' <summary>
    ''' Subscribes RefreshUI to the current-record events of the table in TableName, and the four
    ''' layout handlers to the host's layout events.
    ''' </summary>
    Private Sub AddHandlers()
        ' Clearing every subscription first keeps repeated calls from stacking handlers. Without
        ' it, RefreshUI could run several times for a single record change.
        RemoveHandlers()
        ' A TableName outside these four cases still gets the layout subscriptions below, but no
        ' record-change refresh.
        Select Case TableName
            Case ACTData.ACTTableName.Contact
                RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            Case ACTData.ACTTableName.Company
                AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            Case ACTData.ACTTableName.Group
                AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            Case ACTData.ACTTableName.Opportunity
                AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                AddHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
                AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
                AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
        End Select
        ' The layout handlers are attached whatever the table. LayoutChanging later calls
        ' RemoveHandlers, which detaches everything, including the record-change refresh.
        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading


    End Sub

    ''' <summary>
    ''' Removes every subscription AddHandlers can make, for all four tables. It is therefore
    ''' correct whichever TableName was active when the handlers were added.
    ''' </summary>
    Private Sub RemoveHandlers()
        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the host's current contact. It always clears the data source first;
    ''' only the contact detail view fills it again, taking the email-domain or company-membership
    ''' path by LookupType. Any exception ends in the outer catch and is logged, including a missing
    ''' current contact or parent. The grid is left in whatever state had been reached.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            ' In the designer there is no live contact to read, so the grid keeps its design-time
            ' columns.
            If Me.DesignMode Then
                Exit Sub
            End If
            ' Unbinding first means that a path which finds nothing, or a view other than contact
            ' detail, leaves an empty grid rather than the previous contact's results.
            DataGridView1.DataSource = Nothing
            ' Counts the other contacts handled in either branch. It ends up in the first column's
            ' header, so it must rise once for each listed contact.
            Dim i As Integer = 0
            ' The host reports its view as an interface name string, and only the contact detail
            ' case builds rows.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Select Case LookupType
                        Case LookupContactType.Email

                            ' Without a bound email descriptor the email path does nothing, and
                            ' the grid stays unbound after the reset above.
                            If ContactFieldDescriptor IsNot Nothing Then
                                ' GetValue returns Object. Comparing it with = Nothing treats a
                                ' missing value, and under Visual Basic comparison rules an empty
                                ' string, as no email. That clears lookupContactList and skips the
                                ' lookup; a Nothing CurrentContact throws into the outer catch.
                                If ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) = Nothing Then
                                    lookupContactList = Nothing
                                Else
                                    ' Converted to text once; the domain part is then cut from
                                    ' this string.
                                    Dim Email As String = ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact).ToString
                                    ' A value without an @ lists nothing, and the grid stays
                                    ' unbound.
                                    If Email.Contains("@") Then
                                        ' Substring from the first @ keeps the @ and everything
                                        ' after it. Example: a 15-character value with the @ at
                                        ' index 5 gives a 10-character lemail that starts with @.
                                        Dim lemail As String = Email.Substring(Email.IndexOf("@"))
                                        ' Matching is skipped for the domains in this
                                        ' semicolon-joined list. The test is an ordinal,
                                        ' case-sensitive substring search over the whole list. So
                                        ' a lemail that is the leading part of a listed entry also
                                        ' matches, while one that differs only in letter case does
                                        ' not.
                                        If Not "@mail.com;@myspace.com;@aol.com;@gmail.com;@hotmail.com;@yahoo.com;@outlook.com;@Me.com".ToString.Contains(lemail) Then
                                            ' Finds every contact whose business email ends with
                                            ' lemail, sorted by full name. The current contact is
                                            ' among them and is filtered out below by ID.
                                            lookupContactList = FindContactsbyEmail(lemail)

                                            ' Eight text columns: three fixed display columns,
                                            ' three optional field columns, and the two ID columns
                                            ' used later by the cell-click navigation.
                                            Dim Contdt As New DataTable
                                            With Contdt
                                                .Columns.Add(New DataColumn("fullname"))
                                                .Columns.Add(New DataColumn("company"))
                                                .Columns.Add(New DataColumn("email"))
                                                .Columns.Add(New DataColumn("field1"))
                                                .Columns.Add(New DataColumn("field2"))
                                                .Columns.Add(New DataColumn("field3"))
                                                .Columns.Add(New DataColumn("companyid"))
                                                .Columns.Add(New DataColumn("contactid"))
                                            End With
                                            ' Reapplied before rows are added, so visibility and
                                            ' headers match the current flags and descriptors.
                                            SetColumns()
                                            For Each cont As Act.Framework.Contacts.Contact In lookupContactList
                                                ' Skips the contact being viewed. Example: three
                                                ' matches that include the current contact add two
                                                ' rows and leave i at 2.
                                                If HostApplication.ApplicationState.CurrentContact.ID <> cont.ID Then
                                                    ' Incremented before the Try, so a contact whose row
                                                    ' throws still counts toward the header even though
                                                    ' no row is added.
                                                    i += 1
                                                    ' A failure while building one row drops only that
                                                    ' row; the loop goes on with the next contact.
                                                    Try
                                                        Dim DR As DataRow
                                                        DR = Contdt.NewRow
                                                        DR("fullname") = cont.FullName
                                                        DR("company") = cont.Company
                                                        ' The email column shows the bound field's value for
                                                        ' each match. That value can differ from the
                                                        ' business email the lookup matched on.
                                                        If ContactFieldDescriptor IsNot Nothing Then
                                                            DR("email") = ContactFieldDescriptor.GetValue(cont)
                                                        End If
                                                        ' Here the IDs come from the contact itself; the
                                                        ' company path below uses the company being iterated
                                                        ' instead.
                                                        DR("companyid") = cont.CompanyID
                                                        DR("contactid") = cont.ID

                                                        ' field1 is filled only when the descriptor is
                                                        ' resolved and its value is not Nothing; the Select
                                                        ' then formats by Act field type. GetValue returns
                                                        ' Object, so calls such as ToShortDateString bind
                                                        ' late at run time. A value of an unexpected type
                                                        ' throws into the row's catch.
                                                        If ContactField1 IsNot Nothing Then
                                                            If ContactField1.GetValue(cont) IsNot Nothing Then
                                                                Select Case ContactField1.ACTFieldType
                                                                    ' Date-like types keep only the short date in the
                                                                    ' current culture and drop any time part.
                                                                    Case FieldDataType.DateTime
                                                                        DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.Date
                                                                        DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.UTCDateTime
                                                                        DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                                    ' Time fields keep only the long time string and
                                                                    ' drop the date part.
                                                                    Case FieldDataType.Time
                                                                        DR("field1") = ContactField1.GetValue(cont).ToLongTimeString
                                                                    ' Numeric, link, boolean, picture-link and email
                                                                    ' values go into the text column as they are,
                                                                    ' converted by the DataTable.
                                                                    Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                        DR("field1") = ContactField1.GetValue(cont)
                                                                    Case FieldDataType.Link
                                                                        DR("field1") = ContactField1.GetValue(cont)
                                                                    ' MultilineText and Phone are empty cases, as is any
                                                                    ' type not listed, so the cell stays empty for them.
                                                                    Case FieldDataType.MultilineText
                                                                    Case FieldDataType.Boolean
                                                                        DR("field1") = ContactField1.GetValue(cont)
                                                                    Case FieldDataType.Character
                                                                        DR("field1") = ContactField1.GetValue(cont).ToString("c")
                                                                    Case FieldDataType.DecimalNumber
                                                                        ' Decimal and long numbers are rounded to whole
                                                                        ' units with group separators. Example: 98765.2
                                                                        ' shows as 98,765 under a culture that groups with
                                                                        ' commas.
                                                                        DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.LongNumber
                                                                        DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.Phone
                                                                    Case FieldDataType.PictureLink
                                                                        DR("field1") = ContactField1.GetValue(cont)
                                                                    Case FieldDataType.Email
                                                                        DR("field1") = ContactField1.GetValue(cont)
                                                                    Case FieldDataType.Text
                                                                        DR("field1") = ContactField1.GetValue(cont).ToString
                                                                End Select
                                                            End If
                                                        End If

                                                        ' field2 and field3 follow the same type rules as
                                                        ' field1, each with its own descriptor and its own
                                                        ' null check.
                                                        If ContactField2 IsNot Nothing Then
                                                            If ContactField2.GetValue(cont) IsNot Nothing Then
                                                                Select Case ContactField2.ACTFieldType
                                                                    Case FieldDataType.DateTime
                                                                        DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.Date
                                                                        DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.UTCDateTime
                                                                        DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.Time
                                                                        DR("field2") = ContactField2.GetValue(cont).ToLongTimeString
                                                                    Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                        DR("field2") = ContactField2.GetValue(cont)
                                                                    Case FieldDataType.Link
                                                                        DR("field2") = ContactField2.GetValue(cont)
                                                                    Case FieldDataType.MultilineText
                                                                    Case FieldDataType.Boolean
                                                                        DR("field2") = ContactField2.GetValue(cont)
                                                                    Case FieldDataType.Character
                                                                        DR("field2") = ContactField2.GetValue(cont).ToString("c")
                                                                    Case FieldDataType.DecimalNumber
                                                                        DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.LongNumber
                                                                        DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.Phone
                                                                    Case FieldDataType.PictureLink
                                                                        DR("field2") = ContactField2.GetValue(cont)
                                                                    Case FieldDataType.Email
                                                                        DR("field2") = ContactField2.GetValue(cont)
                                                                    Case FieldDataType.Text
                                                                        DR("field2") = ContactField2.GetValue(cont).ToString
                                                                End Select
                                                            End If
                                                        End If

                                                        If ContactField3 IsNot Nothing Then
                                                            If ContactField3.GetValue(cont) IsNot Nothing Then
                                                                Select Case ContactField3.ACTFieldType
                                                                    Case FieldDataType.DateTime
                                                                        DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.Date
                                                                        DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.UTCDateTime
                                                                        DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                                    Case FieldDataType.Time
                                                                        DR("field3") = ContactField3.GetValue(cont).ToLongTimeString
                                                                    Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                        DR("field3") = ContactField3.GetValue(cont)
                                                                    Case FieldDataType.Link
                                                                        DR("field3") = ContactField3.GetValue(cont)
                                                                    Case FieldDataType.MultilineText
                                                                    Case FieldDataType.Boolean
                                                                        DR("field3") = ContactField3.GetValue(cont)
                                                                    Case FieldDataType.Character
                                                                        DR("field3") = ContactField3.GetValue(cont).ToString("c")
                                                                    Case FieldDataType.DecimalNumber
                                                                        DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.LongNumber
                                                                        DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                                    Case FieldDataType.Phone
                                                                    Case FieldDataType.PictureLink
                                                                        DR("field3") = ContactField3.GetValue(cont)
                                                                    Case FieldDataType.Email
                                                                        DR("field3") = ContactField3.GetValue(cont)
                                                                    Case FieldDataType.Text
                                                                        DR("field3") = ContactField3.GetValue(cont).ToString
                                                                End Select
                                                            End If
                                                        End If

                                                        ' Only rows that got this far without throwing
                                                        ' appear in the grid.
                                                        Contdt.Rows.Add(DR)
                                                    Catch ex As Exception
                                                        ' The exception is not logged, and the loop
                                                        ' continues with the next contact.
                                                        Dim st As String = ""
                                                    End Try
                                                End If
                                            Next

                                            ' DataTable column lookup by name is case-insensitive
                                            ' when only one column matches, so "contactID" finds
                                            ' the "contactid" column added above.
                                            Contdt.Columns("contactID").ColumnMapping = MappingType.Hidden
                                            Contdt.Columns("companyID").ColumnMapping = MappingType.Hidden

                                            ' Bound only when the lookup ran. An empty result
                                            ' still binds a table with no rows, and the header
                                            ' then reads 0 Contacts.
                                            DataGridView1.DataSource = Contdt

                                        End If
                                    End If
                                End If
                            End If

                        ' Lists every other contact in the current contact's companies, chosen by
                        ' CompanyOption. Primary-company results go through cmplistdyn and static
                        ' ones through cmplist.
                        Case LookupContactType.Companies

                            Dim contcmp As Act.Framework.Companies.Company = Nothing
                            Dim cmplist As Act.Framework.Companies.CompanyList = Nothing
                            Dim cmplistdyn As Act.Framework.Companies.CompanyList = Nothing

                            Select Case CompanyOption
                                Case 1 ''---primary Company
                                    ' A contact without a primary company has an empty CompanyID.
                                    ' Option 1 then selects nothing, and the grid stays empty.
                                    If HostApplication.ApplicationState.CurrentContact.CompanyID <> Guid.Empty Then
                                        contcmp = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                                        ' The single company is wrapped as a list so that the
                                        ' dynamic loop below handles it.
                                        cmplistdyn = HostFramework.Companies.GetCompanyAsCompanyList(contcmp)
                                    End If
                                Case 2 ''---static Company
                                    cmplist = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                ' Option 3 fills both lists. A company present in both lists has
                                ' its contacts listed, and counted, once from each loop.
                                Case 3 ''---static and Dynamic
                                    cmplist = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                    cmplistdyn = HostFramework.Companies.GetContactDynamicCompanyMembership(HostApplication.ApplicationState.CurrentContact, Nothing)
                            End Select


                            ' Both lists are Nothing only when no option filled one. The grid then
                            ' stays unbound after the reset.
                            If cmplist Is Nothing And cmplistdyn Is Nothing Then
                                lookupContactList = Nothing
                            Else

                                ' Same column layout as the email path. The ID columns are added
                                ' in the reverse order here, and rows still address them by name.
                                Dim Contdt As New DataTable
                                With Contdt
                                    .Columns.Add(New DataColumn("fullname"))
                                    .Columns.Add(New DataColumn("company"))
                                    .Columns.Add(New DataColumn("email"))
                                    .Columns.Add(New DataColumn("field1"))
                                    .Columns.Add(New DataColumn("field2"))
                                    .Columns.Add(New DataColumn("field3"))
                                    .Columns.Add(New DataColumn("contactID"))
                                    .Columns.Add(New DataColumn("companyID"))
                                End With

                                SetColumns()

                                ' Unlike the email path, there is no per-row Try here. One failing
                                ' row aborts the whole refresh into the outer catch, and the
                                ' partly filled table is never bound.
                                If cmplist IsNot Nothing Then
                                    For Each cmp As Act.Framework.Companies.Company In cmplist
                                        ' Each company's members are fetched separately, so a
                                        ' contact who belongs to several listed companies gets one
                                        ' row for each company.
                                        Dim cmplistcon As Act.Framework.Contacts.ContactList = cmp.GetContacts(Nothing)
                                        For Each cont As Act.Framework.Contacts.Contact In cmplistcon
                                            If HostApplication.ApplicationState.CurrentContact.ID <> cont.ID Then
                                                i += 1

                                                Dim DR As DataRow
                                                DR = Contdt.NewRow

                                                DR("fullname") = cont.FullName
                                                ' Rows show the company being iterated, not the
                                                ' contact's primary company. companyid points to
                                                ' that same company, so clicking the company cell
                                                ' opens it.
                                                DR("company") = cmp.Name
                                                If ContactFieldDescriptor IsNot Nothing Then
                                                    DR("email") = ContactFieldDescriptor.GetValue(cont)
                                                End If


                                                DR("companyid") = cmp.ID
                                                DR("contactid") = cont.ID

                                                If ContactField1 IsNot Nothing Then
                                                    If ContactField1.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField1.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field1") = ContactField1.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field1") = ContactField1.GetValue(cont).ToString("c")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber
                                                                DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field1") = ContactField1.GetValue(cont).ToString
                                                        End Select
                                                    End If
                                                End If

                                                If ContactField2 IsNot Nothing Then
                                                    If ContactField2.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField2.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field2") = ContactField2.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field2") = ContactField2.GetValue(cont).ToString("c")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber
                                                                DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field2") = ContactField2.GetValue(cont).ToString
                                                        End Select
                                                    End If
                                                End If

                                                If ContactField3 IsNot Nothing Then
                                                    If ContactField3.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField3.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field3") = ContactField3.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field3") = ContactField3.GetValue(cont).ToString("c")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber

                                                                DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field3") = ContactField3.GetValue(cont).ToString

                                                        End Select
                                                    End If
                                                End If

                                                ' Rows from the static list are added before any
                                                ' rows from the dynamic list.
                                                Contdt.Rows.Add(DR)
                                            End If
                                        Next
                                    Next
                                End If

                                ''---dynamic
                                If cmplistdyn IsNot Nothing Then
                                    ' Same row building as the static loop, run over the
                                    ' primary-company list for option 1 or the dynamic memberships
                                    ' for option 3.
                                    For Each cmp As Act.Framework.Companies.Company In cmplistdyn
                                        Dim cmplistcon As Act.Framework.Contacts.ContactList = cmp.GetContacts(Nothing)
                                        For Each cont As Act.Framework.Contacts.Contact In cmplistcon
                                            If HostApplication.ApplicationState.CurrentContact.ID <> cont.ID Then
                                                i += 1

                                                Dim DR As DataRow
                                                DR = Contdt.NewRow

                                                DR("fullname") = cont.FullName
                                                DR("company") = cmp.Name
                                                If ContactFieldDescriptor IsNot Nothing Then
                                                    DR("email") = ContactFieldDescriptor.GetValue(cont)
                                                End If

                                                DR("companyid") = cmp.ID
                                                DR("contactid") = cont.ID

                                                If ContactField1 IsNot Nothing Then
                                                    If ContactField1.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField1.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field1") = ContactField1.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field1") = ContactField1.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field1") = ContactField1.GetValue(cont).ToString("c")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber
                                                                DR("field1") = CDbl(ContactField1.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field1") = ContactField1.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field1") = ContactField1.GetValue(cont).ToString
                                                        End Select
                                                    End If
                                                End If

                                                If ContactField2 IsNot Nothing Then
                                                    If ContactField2.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField2.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field2") = ContactField2.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field2") = ContactField2.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field2") = ContactField2.GetValue(cont).ToString("c2")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber
                                                                DR("field2") = CDbl(ContactField2.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field2") = ContactField2.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field2") = ContactField2.GetValue(cont).ToString
                                                        End Select
                                                    End If
                                                End If

                                                If ContactField3 IsNot Nothing Then
                                                    If ContactField3.GetValue(cont) IsNot Nothing Then
                                                        Select Case ContactField3.ACTFieldType
                                                            Case FieldDataType.DateTime
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Date
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.UTCDateTime
                                                                DR("field3") = ContactField3.GetValue(cont).ToShortDateString
                                                            Case FieldDataType.Time
                                                                DR("field3") = ContactField3.GetValue(cont).ToLongTimeString
                                                            Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.AutoincrementingShort, FieldDataType.AutoincrementingLong
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Link
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.MultilineText
                                                            Case FieldDataType.Boolean
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Character
                                                                DR("field3") = ContactField3.GetValue(cont).ToString("c")
                                                            Case FieldDataType.DecimalNumber
                                                                DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.LongNumber
                                                                DR("field3") = CDbl(ContactField3.GetValue(cont)).ToString("n0")
                                                            Case FieldDataType.Phone
                                                            Case FieldDataType.PictureLink
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Email
                                                                DR("field3") = ContactField3.GetValue(cont)
                                                            Case FieldDataType.Text
                                                                DR("field3") = ContactField3.GetValue(cont).ToString
                                                        End Select
                                                    End If
                                                End If

                                                Contdt.Rows.Add(DR)
                                            End If
                                        Next
                                    Next
                                End If

                                ' Hiding and binding happen only after both loops finish. On an
                                ' exception the grid therefore shows no rows rather than a partial
                                ' list.
                                Contdt.Columns("contactID").ColumnMapping = MappingType.Hidden
                                Contdt.Columns("companyID").ColumnMapping = MappingType.Hidden

                                DataGridView1.DataSource = Contdt
                            End If

                    End Select

                    ' Runs for both LookupType branches, even when nothing was bound. Example:
                    ' four listed contacts give the header 4 Contacts. It indexes the grid's first
                    ' column, so a grid without columns throws into the outer catch.
                    DataGridView1.Columns(0).HeaderText = i.ToString + " Contacts"

                    ' Clearing the current cell leaves no cell selected as current after
                    ' rebinding.
                    DataGridView1.CurrentCell = Nothing

                    ' Copies the container's font so the grid matches the layout. With no Parent
                    ' this throws, and the outer catch logs it.
                    DataGridView1.Font = Me.Parent.Font

                ' Company, group and opportunity views, like any other view, do nothing here, so
                ' the grid stays cleared in them.
                Case "Act.UI.ICompanyDetailView"


                Case "Act.UI.IGroupDetailView"


                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"


                Case Else

            End Select

        Catch ex As Exception

            LogError.Write(ex, "ListOfComponent:RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a lookup with one criterion: the business email ends with the given text. The field
    ''' name is fixed, so the bound FieldName does not change which field is searched.
    ''' </summary>
    Private Function FindContactsbyEmail(ByVal value As String) As Act.Framework.Contacts.ContactList
        Dim cfd As Act.Framework.Contacts.ContactFieldDescriptor

        cfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("BUSINESS_EMAIL", HostFramework)

        ' Converts the descriptor into the lookup column that the criteria constructor expects.
        Dim col As Act.Framework.Lookups.ContactColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

        Dim co As Act.Framework.Lookups.Criteria
        ' EndsWith on text that begins with @ matches addresses at exactly that domain. An address
        ' at a subdomain has extra labels between its @ and the domain, so it does not end with
        ' this text.
        co = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.None, 0, 0, col, Act.Framework.Lookups.OperatorEnum.EndsWith, value)

        Dim l As Act.Framework.Lookups.Criteria()
        ReDim l(0)
        l(0) = co

        ' The lookup runs over the single criterion in the one-element array built above.
        Dim contLookup As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(l, True, True)

        ' Sorting by TBL_CONTACT.FULLNAME ascending fixes the row order of the email path.
        Return contLookup.GetContacts(New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), ComponentModel.ListSortDirection.Ascending))

    End Function


#Region "   Constructors and Destructors"
    ''' <summary>
    ''' InitializeComponent must run before anything touches DataGridView1. The host references are
    ''' taken afterwards; reading ActFramework from Instance throws if Instance is Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        HostApplication = Act.UI.ActApplication.Instance
        HostFramework = Act.UI.ActApplication.Instance.ActFramework
        ' The font and single border set here apply to the panel itself. RefreshUI later copies
        ' the parent's font onto the grid.
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)

        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    End Sub
#End Region

#Region "   Designer Support"
    '''-----------------------------------------------------------------------------------------------------
    ''' <summary>True during first initialiser,
    ''' false during second initialiser.
    ''' </summary>
    '''-----------------------------------------------------------------------------------------------------
    <Browsable(False)> _
    Public Property RunDesignerWizard() As Boolean
        Get
            Return _runDesignerWizard
        End Get
        Set(ByVal Value As Boolean)
            _runDesignerWizard = Value

            ' Runs on every set, so RunWizard's True and False assignments both hide grid columns
            ' 4 and 3 by index. Outside the designer the setter only stores the value.
            If Me.DesignMode Then
                Me.DataGridView1.Columns(4).Visible = False
                Me.DataGridView1.Columns(3).Visible = False


            End If
        End Set
    End Property


    '''-----------------------------------------------------------------------------------------------------
    ''' <summary>The designer wizard
    ''' </summary>
    '''-----------------------------------------------------------------------------------------------------
    Public Sub RunWizard()
        ' Works only in design mode: RunDesignerWizard goes True, LoadPreferences shows the dialog
        ' and writes the properties, and then the flag returns to False.
        Try
            If Me.DesignMode Then
                Me.RunDesignerWizard = True
                Me.LoadPreferences()
                Me.RunDesignerWizard = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "RunWizard:LoadPreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Detaches RefreshUI from the contact-change event when the control is disposed, so the host
    ''' stops calling it for this instance. Only this subscription is removed here; RemoveHandlers
    ''' is the method that clears all of them.
    ''' </summary>
    Sub Me_Disposed() Handles Me.Disposed


        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

    End Sub

    ''' <summary>
    ''' The getter always returns this panel, and the setter ignores the value it is given.
    ''' </summary>
    Public Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            If Value IsNot Nothing Then
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Shared and constant text that does not change with LookupType.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- List Contact By eMail"
        End Get
    End Property

    ''' <summary>
    ''' Opens the record behind a clicked cell: column 0 or 2 shows the contact, and column 1 shows
    ''' the company. The ID is read from SelectedRows(0). With no selected row, or an empty ID cell,
    ''' the indexer or the Guid constructor throws, and the catch logs it.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' Clicks in any other column do nothing.
            Select Case e.ColumnIndex
                Case 0
                    Dim con As Act.Framework.Contacts.Contact = Contacts.GetContactByGuid(HostFramework, New Guid(DataGridView1.SelectedRows(0).Cells("contactID").Value.ToString))
                    HostApplication.UIContactManager.ShowContact(con)
                Case 1
                    ' In the company path, companyID holds the listed company; in the email path,
                    ' it holds the contact's own company ID.
                    Dim com As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, New Guid(DataGridView1.SelectedRows(0).Cells("companyID").Value.ToString))
                    HostApplication.UICompanyManager.ShowCompany(com)
                Case 2
                    Dim con As Act.Framework.Contacts.Contact = Contacts.GetContactByGuid(HostFramework, New Guid(DataGridView1.SelectedRows(0).Cells("contactID").Value.ToString))
                    HostApplication.UIContactManager.ShowContact(con)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ListOfComponent:DataGridView1_CellContentClick")
        End Try

    End Sub

#Region "Preferences Panel"
    ''' <summary>
    ''' Shows the wizard that matches LookupType and copies its results into the properties, whose
    ''' setters resolve descriptors, hook events and update columns. Returns True after OK, and
    ''' False on cancel or on an exception.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        ' When TableName is Contact, it is replaced before the wizard opens by the table that
        ' matches the current view. A control placed on a company, group or opportunity view is
        ' then bound to that table. Other TableName values are left as they are.
        Try
            ''--- this is need as this control is placed in the layout when the Type data table is the Contact and we need to know that we are linking
            ''--- to a contact/company/ etc data table.
            If TableName = ACTData.ACTTableName.Contact Then
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        TableName = ACTData.ACTTableName.Contact
                    Case "Act.UI.ICompanyDetailView"
                        TableName = ACTData.ACTTableName.Company
                    Case "Act.UI.IGroupDetailView"
                        TableName = ACTData.ACTTableName.Group
                    Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                        TableName = ACTData.ACTTableName.Opportunity
                    Case Else
                End Select
            End If

            ' Both branches pass the current column names and flags, so the wizard opens with the
            ' present settings.
            Select Case LookupType
                Case LookupContactType.Email

                    Dim wzdLoPL As New wzdListOfComponents(HostApplication, HostFramework, _
                                                     TableName, _
                                                    FieldDataType.Email, False, True, _
                                                    Column1Name, Column2Name, Column3Name)
                    wzdLoPL.ContactFieldStatus = ContactFieldStatus
                    wzdLoPL.CompanyFieldStatus = CompanyFieldStatus
                    wzdLoPL.EmailFieldStatus = EmailFieldStatus
                    ' FieldName is assigned before TableName is read back from the wizard, so the
                    ' FieldName setter resolves with the TableName chosen above, not the one the
                    ' wizard returns. The column and status setters each rerun SetColumns, and the
                    ' explicit call after them applies the final state once more.
                    If wzdLoPL.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                        ''--- set the new properties using the wizard properties
                        FieldName = wzdLoPL.GetFieldName
                        TableName = wzdLoPL.GetTableName
                        ContactFieldStatus = wzdLoPL.ContactFieldStatus
                        CompanyFieldStatus = wzdLoPL.CompanyFieldStatus
                        EmailFieldStatus = wzdLoPL.EmailFieldStatus
                        Column1Name = wzdLoPL.GetField1Name
                        Column2Name = wzdLoPL.GetField2Name
                        Column3Name = wzdLoPL.GetField3Name
                        SetColumns()
                    Else
                        ' A cancelled wizard gives the control a WhiteSmoke background and leaves
                        ' every property unchanged.
                        Me.BackColor = Drawing.Color.WhiteSmoke
                        Return False
                    End If


                Case LookupContactType.Companies

                    ' The company wizard starts from the current CompanyOption. TableName is
                    ' neither sent to it nor changed on this path.
                    Dim wzdLoCoMT As New wzdSelectCompanyType(HostApplication, HostFramework, _
                                                       CompanyOption, _
                                                       Column1Name, Column2Name, Column3Name)
                    wzdLoCoMT.ContactFieldStatus = ContactFieldStatus
                    wzdLoCoMT.CompanyFieldStatus = CompanyFieldStatus
                    wzdLoCoMT.EmailFieldStatus = EmailFieldStatus
                    If wzdLoCoMT.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                        ''--- set the new properties using the wizard properties
                        CompanyOption = wzdLoCoMT.GetCompanyOption
                        ' FieldName goes through the same setter here. With TableName Contact, it
                        ' resolves the email descriptor used for the email column.
                        FieldName = wzdLoCoMT.GetFieldName
                        ContactFieldStatus = wzdLoCoMT.ContactFieldStatus
                        CompanyFieldStatus = wzdLoCoMT.CompanyFieldStatus
                        EmailFieldStatus = wzdLoCoMT.EmailFieldStatus
                        Column1Name = wzdLoCoMT.GetField1Name
                        Column2Name = wzdLoCoMT.GetField2Name
                        Column3Name = wzdLoCoMT.GetField3Name

                    Else
                        Me.BackColor = Drawing.Color.WhiteSmoke
                        Return False

                    End If

            End Select

            ' In the designer the panel caption shows the bound field name, and me_TextChanged
            ' keeps it that way.
            If Me.DesignMode Then Me.Text = FieldName


            Return True

        Catch ex As Exception
            Utilities.LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try
        ' Reached only after the catch, so any exception gives False.
        Return False
    End Function

    ''' <summary>
    ''' Applies flags and descriptors to the grid's columns by name. The ID columns are always
    ''' hidden, and contact, company and email follow their flags. Each field column is visible,
    ''' with the descriptor's display name as header, only while its descriptor is set. A column
    ''' name the grid lacks throws, is logged, and the columns after it are left unchanged.
    ''' </summary>
    Private Sub SetColumns()
        Try
            Me.DataGridView1.Columns("contactID").Visible = False
            Me.DataGridView1.Columns("companyID").Visible = False

            Me.DataGridView1.Columns("contact").Visible = ContactFieldStatus
            Me.DataGridView1.Columns("company").Visible = CompanyFieldStatus
            Me.DataGridView1.Columns("email").Visible = EmailFieldStatus

            If ContactField1 Is Nothing Then
                Me.DataGridView1.Columns("field1").Visible = False
            Else
                Me.DataGridView1.Columns("field1").Visible = True
                Me.DataGridView1.Columns("field1").HeaderText = ContactField1.DisplayName
            End If
            If ContactField2 Is Nothing Then
                Me.DataGridView1.Columns("field2").Visible = False
            Else
                Me.DataGridView1.Columns("field2").Visible = True
                Me.DataGridView1.Columns("field2").HeaderText = ContactField2.DisplayName
            End If
            If ContactField3 Is Nothing Then
                Me.DataGridView1.Columns("field3").Visible = False
            Else
                Me.DataGridView1.Columns("field3").Visible = True
                Me.DataGridView1.Columns("field3").HeaderText = ContactField3.DisplayName
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' In the designer, any text change is overwritten with FieldName, so the caption stays on the
    ''' bound field.
    ''' </summary>
    Private Sub me_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        Try

            If Me.DesignMode Then Me.Text = FieldName
        Catch ex As Exception
            Utilities.LogError.Write(ex, "me_TextChanged")

        End Try
    End Sub

    Friend Sub SavePreferences()
    End Sub

#End Region

#Region " event listeners ActAppState "
    ''' <summary>
    ''' Before a layout change, every subscription is dropped, including the record-change
    ''' refreshes. They return only when AddHandlers runs again through the FieldName setter.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try
            RemoveHandlers()

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub

    'Handles when the layout has changed
    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub
#End Region

End Class
