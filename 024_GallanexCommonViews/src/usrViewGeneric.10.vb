' Hosts a grid of one custom sub-entity inside the Act application and keeps it in step with what
' the host is showing. The constructor sets every field's starting value, builds the embedded
' usrGridExGeneric, resolves the entity manager, loads preferences and subscribes to host events.
' Which host events it subscribes to depends on EntityViewMode and EntityTabMode, and the add and
' remove routines must agree on those two values. The refresh paths take the host subscriptions
' off, reload, then put them back, so host events raised during a reload do not reach this
' control. The criteria functions turn the enabled rows of the oDSUsers rules table into Act
' filter clauses.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.OpportunityPipelines
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.KeySets
Imports Act.UI
Imports Act.UI.MainUi
Imports Act.Windows.Forms
Imports Act.Framework.ContactGroups
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Opportunities
Imports Act.UI.Core

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The control is built in a fixed order: field defaults, host references, InitializeComponent,
    ''' copies of the parameters, grid styles, and then everything that needs a non-blank entity
    ''' name. EntityViewMode and EntityTabMode are assigned twice, at the start and again at the
    ''' end, after the grid, entity manager, preferences and binding source exist.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String)
        verion5_PivotgridSupport = True
        ' This False value is passed to the usrGridExGeneric constructor below, so the grid-design
        ' button support of the embedded grid is fixed here.
        version5_GridDesignButtonSupport = False
        NeedToRefreshAfterSelectingMultiples = False
        CancelRefresh = False
        TagModeList = New ArrayList
        RTFTextBox = New RichTextBox
        ' These starting modes are only placeholders. The real modes come from the parameters,
        ' which are applied after InitializeComponent and again at the end of the constructor.
        _EntityViewMode = GallanexEnumorators.EntityViewMode.Lists
        _EntityTabMode = GallanexEnumorators.EntityTabMode.None
        DashboardShowChart = True
        DashboardShowList = False
        DashboardShowToolbar = False
        DashboardShowQuery = False
        DashboardShowPanels = False
        DashboardShowTotalRow = False
        _EntityName = String.Empty
        _EntitySortCriteria = Nothing
        ' -1 means no row is being edited and no first row is recorded.
        _TempEditingRow = -1
        _TempFirstRow = -1
        _ColorInListColumnKey = String.Empty
        _PositionInListColumnKey = String.Empty
        ExpandMode = 0
        isLoggingOff = False
        ' RuntimeMode stays False unless the entity name is non-blank, because the parameter is
        ' only copied inside the Else branch further down.
        Me.RuntimeMode = False
        Me.StartDataSetPath = String.Empty
        Me.DisconnectedDatabaseName = String.Empty
        oDSColorsRule = New Rules
        oDSDateRange = New Rules
        oDSUsers = New Rules
        oDSCustom1 = New Rules
        oDSShowFor = New Rules
        oDSYesNo = New Rules
        oDSQueries = New Rules
        odsTypesEditForms = New Rules
        odsTypesProjects = New Rules
        BaseTeamCommand = New UICommand
        oProgressBar = New frmProgressBar
        Me.usrGridExGeneric = Nothing
        oDSSubEntities = New DataSet
        frmSubEntityItemEditGallanex = Nothing
        usrSubEntityItemEditGallanex = Nothing
        oDSEntitySubItems = New DataSet
        arGuids = New ArrayList
        SQLCurrentSelect = String.Empty
        SQLCurrentFrom = String.Empty
        SQLCurrentWhere = String.Empty
        SQLCurrentOrder = String.Empty
        _SQLCurrentWherefromFindForm = String.Empty
        IsCurrentContactQueryAllContacts = True
        Me.UniquePreferenceFolderName = String.Empty
        isDesignMode = False
        ' A new view starts in SQL data mode with the TSQL dialect and is not bound.
        EntityDataMode = GallanexEnumorators.EntityDataMode.SQL
        EntitySQLMode = GallanexEnumorators.EntitySQLStandard.TSQL
        EntityBoundMode = False
        ' Each handler delegate is created once and kept in a field. AddHostAppplicationHandlers
        ' and RemoveHostAppplicationHandlers use the same instances, so every add can be undone by
        ' a matching remove.
        RefreshListEventHandler = AddressOf RefreshList
        RefreshContactListEventHandler = AddressOf RefreshContactList
        RefreshCompanyListEventHandler = AddressOf RefreshCompanyList
        RefreshGroupListEventHandler = AddressOf RefreshGroupList
        RefreshOpportunityLisEventHandler = AddressOf RefreshOpportunityList
        RefreshListDetailsEventHandler = AddressOf RefreshListDetails
        m_SplitterDistance = 0
        mGroupState = Nothing

        ' HostApplication and HostFramework are set before InitializeComponent and before any
        ' later step, because SetEntityManager and the grid constructor read them.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        InitializeComponent()

        Me.EntityName = EntityName
        Me.HostApplicationType = HostApplicationType
        Me.HostTableName = HostTableName
        Me.StartDataSetPath = StartDataSetPath
        Me.DisconnectedDatabaseName = DisconnectedDatabaseName
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode

        ' The six rule grids receive the shared default style whatever the entity name is, even
        ' when construction stops at the blank-name check.
        GridExFunctions.GridExSetDefaultStyle(GridEX_DateRange)
        GridExFunctions.GridExSetDefaultStyle(GridEX_AvailUsers)
        GridExFunctions.GridExSetDefaultStyle(GridEX_Custom1)
        GridExFunctions.GridExSetDefaultStyle(GridEX_ShowFor)
        GridExFunctions.GridExSetDefaultStyle(GridEX_YesNo)
        GridExFunctions.GridExSetDefaultStyle(GridEX_ColorRules)

        ' With a blank entity name, only a message is shown. No grid is created, no handlers are
        ' attached, no preferences are loaded, and usrGridExGeneric stays Nothing.
        If Me.EntityName = String.Empty Then
            MessageBox.Show("usrViewGeneric:New: Entityname cannot be blank.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            Try
                If Not Me.HostApplication Is Nothing Then
                    ' Both BeforeLogoff and AfterLogoff are sent to the same handler, so that
                    ' handler runs twice during one logoff.
                    AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
                    ' This finds the host's View > Refresh command on the "Connected Menus" bar
                    ' and routes its clicks to RefreshList. If the lookup or the subscription
                    ' fails, the outer Catch logs the error, and every step from the preferences
                    ' onward is skipped.
                    Dim c As Act.UI.Core.CommandBarControl = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
                    AddHandler c.Click, AddressOf RefreshList
                End If
                Me.Preferences = Preferences
                Me.RuntimeMode = RuntimeMode
                ' The grid is built inside its own Try, so a failure here is only logged. In that
                ' case usrGridExGeneric is still Nothing, and SetEntityManager fails when it sets
                ' the label; that failure is logged by SetEntityManager's general Catch.
                Try
                    Me.usrGridExGeneric = New usrGridExGeneric(Me.HostApplication, Me.HostFramework, Me, version5_GridDesignButtonSupport)
                    AddHandler Me.usrGridExGeneric.uiBtnGridDesign.Click, AddressOf OpenGridExDesigner
                    ' The grid fills the sub-entity list panel and is brought to the front, above
                    ' any other controls in that panel.
                    uiPanelSubEntityList.Controls.Add(Me.usrGridExGeneric)
                    Me.usrGridExGeneric.Dock = DockStyle.Fill
                    Me.usrGridExGeneric.Visible = True
                    Me.usrGridExGeneric.BringToFront()
                Catch exp As Exception
                    LogError.Write(exp, "usrViewGeneric:New:usrGridExGeneric")
                End Try
                ' The order matters. The entity manager is resolved before preferences are loaded,
                ' host events are subscribed after the modes have their first values, and
                ' CurrentChanged is hooked only once the BindingSource exists.
                SetEntityManager(EntityName)
                LoadPreferences()
                AddHostAppplicationHandlers()
                oDSSubEntities = Preferences.GetSubEntitiesDataSet(Me.HostFramework)
                EntityBindingSource = New BindingSource
                ' Every change of the current item in the BindingSource calls SubItemSave.
                AddHandler EntityBindingSource.CurrentChanged, AddressOf SubItemSave
                Me.EntityViewMode = EntityViewMode
                Me.EntityTabMode = EntityTabMode
            Catch exp As Exception
                LogError.Write(exp, "usrViewGeneric")
            End Try
        End If
    End Sub


#Region " ***** refresh functions *****"

    ''' <summary>
    ''' The date-range grid's event handlers are attached when the control loads, not in the
    ''' constructor.
    ''' </summary>
    Private Sub usrViewGeneric_Load() Handles Me.Load
        Try
            addhandlerGridEX_DateRange()
        Catch exp As Exception
            LogError.Write(exp, "usrViewGeneric_Load")
        End Try
    End Sub

    ''' <summary>
    ''' The descriptor is looked up by the EntityName parameter, but the fallback label and the log
    ''' text use Me.EntityName. When the user is not logged on, the method returns at once, leaving
    ''' EntityDescriptor, EntityManager and the label unchanged.
    ''' </summary>
    Private Sub SetEntityManager(ByVal EntityName As String)
        Try
            If Not HostFramework.IsLoggedOn Then Exit Sub
            'Get the entitymanagers manager from the custom entity manager
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            If Not EntityDescriptor Is Nothing Then
                ' EntityManager is only assigned when a descriptor was found. Otherwise it keeps
                ' its previous value, and that value decides which label text is used below.
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If

            If Not EntityManager Is Nothing Then
                usrGridExGeneric.lblEntityDisplayName.Text = EntityManager.ManagedEntity.DisplayName
            Else
                usrGridExGeneric.lblEntityDisplayName.Text = Me.EntityName
            End If
        Catch exp As MutableEntityMetaDataException
            Dim strmessage As String = "ERROR: ACTAPP:CustomEntities.GetSubEntityManager(" & EntityName & ")" & _
                  ControlChars.Cr & ControlChars.Cr & _
                  exp.Message & _
                  ControlChars.Cr & ControlChars.Cr & _
                  "Please contact Sage/ACT support."
            MessageBox.Show(strmessage, "ACTAPP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exp As Exception
            LogError.Write(exp, "NEW:AfterInit:EntityName=" & Me.EntityName.ToString)
        End Try
    End Sub

#Region " *** Criteria Functions"
    ''' <summary>
    ''' Wraps one DateFilterCriteria, covering cStartDate to cEndDate on the given field, in a
    ''' FilterClause with UseShortDateTime switched on. It never returns Nothing.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As CustomEntityFieldDescriptor, ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria

        Dim Fc As FilterClause = Nothing

        Dim fcStartDate As IFilterCriteria = New DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)
        CType(fcStartDate, DateFilterCriteria).UseShortDateTime = True
        Fc = New FilterClause(New IFilterCriteria() {fcStartDate})
        Return Fc

    End Function 'criteria date
    ''' <summary>
    ''' Counts the rows of oDSUsers' "Rules" table whose isEnabled equals the string "TRUE". With
    ''' some but not all rows enabled, it builds one Equal test per enabled Key, joined with Or; for
    ''' example, 2 of 5 enabled gives two Equal criteria. With none enabled, or all enabled (5 of
    ''' 5), it takes the Else branch and returns a single In test against a newly generated Guid.
    ''' </summary>
    Friend Function CriteriaUsers(ByVal ManagerIDFieldDescriptor As CustomEntityFieldDescriptor) As IFilterCriteria
        Dim enabledCount As Integer
        Dim dr As DataRow

        For Each dr In oDSUsers.Tables("Rules").Rows
            If dr("isEnabled") = "TRUE" Then enabledCount += 1
        Next

        Dim Fc As FilterClause = Nothing
        If Not enabledCount = 0 And Not oDSUsers.Tables("Rules").Rows.Count = enabledCount Then              'We have users selected


            ' The upper bound enabledCount - 1 gives exactly enabledCount slots. ix fills them in
            ' table-row order, one slot per enabled row.
            Dim UserCriteria(CInt(enabledCount - 1)) As IFilterCriteria
            Dim ix As Integer = 0
            For Each dr In oDSUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    ' Key is turned into a string and parsed as a Guid. This function has no Try,
                    ' so a key that is not a valid Guid throws back to the caller.
                    UserCriteria(ix) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, New Guid(dr("Key").ToString))
                    ix += 1
                End If

            Next

            Fc = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
        Else        'No users selected
            Dim UserCriteria(0) As IFilterCriteria
            UserCriteria(0) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.In, Guid.NewGuid)
            Fc = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
        End If

        Return Fc

    End Function 'criteria Users
    ''' <summary>
    ''' Reads the same oDSUsers table and builds exactly the same clause as CriteriaUsers; only the
    ''' name differs.
    ''' </summary>
    Friend Function CriteriaContacts(ByVal ManagerIDFieldDescriptor As CustomEntityFieldDescriptor) As IFilterCriteria
        Dim enabledCount As Integer
        Dim dr As DataRow

        For Each dr In oDSUsers.Tables("Rules").Rows
            If dr("isEnabled") = "TRUE" Then enabledCount += 1
        Next

        Dim Fc As FilterClause = Nothing
        If Not enabledCount = 0 And Not oDSUsers.Tables("Rules").Rows.Count = enabledCount Then              'We have users selected

            Dim UserCriteria(CInt(enabledCount - 1)) As IFilterCriteria
            Dim ix As Integer = 0
            For Each dr In oDSUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    UserCriteria(ix) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, New Guid(dr("Key").ToString))
                    ix += 1
                End If
            Next

            Fc = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
        Else        'No users selected
            Dim UserCriteria(0) As IFilterCriteria
            UserCriteria(0) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.In, Guid.NewGuid)
            Fc = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
        End If

        Return Fc

    End Function 'criteria Contacts
#End Region

#End Region

#Region " ***** Handlers and Events *****"

    ''' <summary>
    ''' Removing first means that calling this again does not attach a second copy of any host
    ''' handler. Host events are only subscribed in Lists mode under MainAct, or in ListDetails mode
    ''' for the four tab modes listed. The grid's own handlers are attached in every mode.
    ''' </summary>
    Private Sub AddHostAppplicationHandlers()
        Try
            RemoveHostAppplicationHandlers()

            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Lists
                    'Contact Lists (Contact, Group and Company) (This will really only work for Contact Mode but we will brute force
                    '   refresh if in the others for the time being.)
                    If HostApplicationType = GallanexEnumorators.HostApplicationType.MainAct Then
                        AddHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler
                        AddHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler
                        AddHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler
                        ' In Lists mode, a change of the current opportunity (not an opportunity
                        ' list change) triggers RefreshOpportunityList.
                        AddHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler

                        'And we watch for the grid sorting itself out.
                        If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                            ' Only the contact list's Sorted event goes through
                            ' RefreshContactListSorted. The company, group and opportunity lists
                            ' reload directly.
                            AddHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
                        End If
                        If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                            AddHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
                        End If
                        If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                            AddHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
                        End If
                        If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                            AddHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList
                        End If
                    End If
                Case GallanexEnumorators.EntityViewMode.ListDetails
                    'Here we watch of changes to what we are working on.
                    PanelStates(True, Me.UiPanelManager1)

                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Companies
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Groups
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    End Select

            End Select

            GridEXAddHandlers()
        Catch exp As Exception
            LogError.Write(exp, "usrEntityGridExControlAddhandlers")
        End Try
    End Sub

    ''' <summary>
    ''' Public teardown for both the host subscriptions and the grid subscriptions.
    ''' </summary>
    Public Sub RemoveAllHandlers()
        RemoveHostAppplicationHandlers()
        GridEXRemoveHandlers()
    End Sub
    ''' <summary>
    ''' This mirrors AddHostAppplicationHandlers using the current EntityViewMode and EntityTabMode.
    ''' If either mode changes between an add and a remove, the remove targets the new mode's events
    ''' and the old subscriptions stay attached. Any exception is swallowed without being logged.
    ''' </summary>
    Private Sub RemoveHostAppplicationHandlers()
        Try
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Lists
                    'Contact Lists (Contact, Group and Company) (This will really only work for Contact Mode but we will brute force
                    '   refresh if in the others for the time being.)
                    If HostApplicationType = GallanexEnumorators.HostApplicationType.MainAct Then
                        RemoveHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler
                        RemoveHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler
                        RemoveHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler
                        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshOpportunityLisEventHandler

                        'And we watch for the grid sorting itself out.
                        If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                            RemoveHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
                        End If
                        If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                            RemoveHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
                        End If
                        If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                            RemoveHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
                        End If
                        If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                            RemoveHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList
                        End If
                    End If
                Case GallanexEnumorators.EntityViewMode.ListDetails
                    'Here we watch of changes to what we are working on.
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Companies
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Groups
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    End Select
            End Select

        Catch exp As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' A refresh happens only in ListDetails mode, when the host's current view name matches the
    ''' tab mode and the control is visible. For example, tab mode Companies with view
    ''' "Act.UI.ICompanyDetailView" reloads. Lists mode never reloads here, and neither does a
    ''' missing HostApplication.
    ''' </summary>
    Private Sub usrViewGeneric_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        Try
            If HostApplication Is Nothing Then Exit Sub
            Dim blnReturn As Boolean = False
            Dim strView As String = HostApplication.CurrentViewName
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Lists            'We only care if viewing a list or details and we are in the relavent tab
                Case GallanexEnumorators.EntityViewMode.ListDetails
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            If strView = "Act.UI.IContactDetailView" Then blnReturn = True
                        Case GallanexEnumorators.EntityTabMode.Companies
                            If strView = "Act.UI.ICompanyDetailView" Then blnReturn = True
                        Case GallanexEnumorators.EntityTabMode.Groups
                            If strView = "Act.UI.IGroupDetailView" Then blnReturn = True
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            If strView = "Act.UI.IOpportunityDetailView" Then blnReturn = True
                    End Select
            End Select
            If blnReturn And Me.Visible Then            'We should refresh the list.
                ' The host subscriptions are taken off around RefreshList, so host change events
                ' raised while reloading are not delivered to this control.
                RemoveHostAppplicationHandlers()
                RefreshList()
                AddHostAppplicationHandlers()
            End If
        Catch exp As Exception
            'only errors if we close it at a bad time.
            LogError.Write(exp, "usrViewGeneric_VisibleChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Each block checks the view name and tab mode, then reuses the VisibleChanged logic, which
    ''' checks them again and also requires ListDetails mode and visibility. A hidden control, or
    ''' one in Lists mode, therefore does nothing. The remove/add pair here wraps the pair already
    ''' inside VisibleChanged.
    ''' </summary>
    Private Sub RefreshListDetails()
        If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Contacts Then
            RemoveHostAppplicationHandlers()
            usrViewGeneric_VisibleChanged(Me, Nothing)
            AddHostAppplicationHandlers()
        End If
        If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Companies Then
            RemoveHostAppplicationHandlers()
            usrViewGeneric_VisibleChanged(Me, Nothing)
            AddHostAppplicationHandlers()
        End If
        If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Groups Then

            RemoveHostAppplicationHandlers()
            usrViewGeneric_VisibleChanged(Me, Nothing)
            AddHostAppplicationHandlers()
        End If

        If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunities Then

            RemoveHostAppplicationHandlers()
            usrViewGeneric_VisibleChanged(Me, Nothing)
            AddHostAppplicationHandlers()
        End If

    End Sub

    ''' <summary>
    ''' Negative positions are ignored. Otherwise the row is selected and scrolled into view, then
    ''' filled again from fresh data fetched by the getter for HostTableName. Each getter's result
    ''' goes into its own position among PopulateGridExRow's arguments. Any table name not listed
    ''' leaves the row selected but unchanged.
    ''' </summary>
    Public Sub RefreshRow(ByVal RowLocation As Integer)
        Try
            If RowLocation < 0 Then Exit Sub
            If usrGridExGeneric.GridEX.RowCount > 0 Then
                usrGridExGeneric.GridEX.Row = RowLocation
                Dim r As GridEXRow
                r = usrGridExGeneric.GridEX.GetRow(RowLocation)
                usrGridExGeneric.GridEX.EnsureVisible()

                'Section to repopulate row if changed
                Select Case HostTableName
                    Case ACTData.ACTTableName.Company
                        PopulateGridExRow(r, Nothing, Nothing, GetCompanyList(r), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    Case ACTData.ACTTableName.Contact
                        PopulateGridExRow(r, Nothing, GetContactList(r), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    Case ACTData.ACTTableName.ContactCategory
                        ' ContactCategory rows are refreshed from contact data, exactly like
                        ' Contact rows.
                        PopulateGridExRow(r, Nothing, GetContactList(r), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    Case ACTData.ACTTableName.SubEntityItem
                        PopulateGridExRow(r, GetSubEntityItem(r), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    Case ACTData.ACTTableName.ContactGroup
                        PopulateGridExRow(r, Nothing, Nothing, Nothing, GetGroupList(r), Nothing, Nothing, Nothing, Nothing, Nothing)
                    Case ACTData.ACTTableName.History
                        PopulateGridExRow(r, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetHistoryAsDataRow(r), Nothing, Nothing)
                    Case ACTData.ACTTableName.Note
                        PopulateGridExRow(r, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetNote(r), Nothing)
                    Case ACTData.ACTTableName.Opportunity
                        PopulateGridExRow(r, Nothing, Nothing, Nothing, Nothing, GetOpportunityList(r), Nothing, Nothing, Nothing, Nothing)
                End Select
            End If
        Catch exp As Exception
            LogError.Write(exp, "RefreshRow")
        End Try
    End Sub
    Public Sub RefreshContact(ByVal Conact As Act.Framework.Contacts.Contact)
        Try
            ' The whole list is only reloaded while the host's current contact list has fewer than
            ' 500 entries: 499 reloads, 500 does nothing. A missing current list throws, and the
            ' exception is logged.
            If HostApplication.ApplicationState.CurrentContactList.Count < 500 Then
                RefreshList()
            End If
        Catch exp As Exception
            LogError.Write(exp, "RefreshContact")
        End Try
    End Sub
    Public Sub RefreshContactList()
        Try
            ' Reloads only when this view is built on the Contact table; otherwise a contact list
            ' change is ignored.
            If Me.HostTableName = ACTData.ACTTableName.Contact Then
                RefreshList()
            End If
        Catch exp As Exception
            LogError.Write(exp, "RefreshContactList")
        End Try
    End Sub
    Public Sub RefreshContactListSorted()
        Try
            ' The entity is checked by name, compared case-insensitively with "CONTACT", not by
            ' HostTableName as RefreshContactList does, and the host must be showing the contact
            ' list view.
            If HostApplication.CurrentViewName = "Act.UI.IContactListView" And EntityName.ToUpper = "CONTACT" Then
                ' Unlike the other Sorted handlers, which reload directly, this path calls
                ' UpdateSortOrderGridEx before the reload.
                UpdateSortOrderGridEx()
                RefreshList()
            End If
        Catch exp As Exception
            LogError.Write(exp, "RefreshContactList")
        End Try
    End Sub

End Class
