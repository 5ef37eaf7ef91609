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

' The members of usrViewGeneric that the plug-in (Gallanex.UI.Impact: ImpactforACT, frmViewGeneric,
' usrTabControlGeneric) calls and only 024's copies hold: the constructor with host application type and no
' ImpactforACT/component style (024's usrViewGeneric.10.vb, whose other members 025's copies already declare),
' and the selected contacts of the grid without the OnlySelected argument, with the GetContactList(GridEX) it
' reads them by (024's usrViewGeneric.8.vb).
Partial Public Class usrViewGeneric

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String)
        ' Field defaults are set before InitializeComponent; the constructor arguments overwrite
        ' several of them below.
        verion5_PivotgridSupport = True
        version5_GridDesignButtonSupport = False
        NeedToRefreshAfterSelectingMultiples = False
        CancelRefresh = False
        TagModeList = New ArrayList
        RTFTextBox = New RichTextBox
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
        _TempEditingRow = -1
        _TempFirstRow = -1
        _ColorInListColumnKey = String.Empty
        _PositionInListColumnKey = String.Empty
        ExpandMode = 0
        isLoggingOff = False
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
        EntityDataMode = GallanexEnumorators.EntityDataMode.SQL
        EntitySQLMode = GallanexEnumorators.EntitySQLStandard.TSQL
        EntityBoundMode = False
        RefreshListEventHandler = AddressOf RefreshList
        RefreshContactListEventHandler = AddressOf RefreshContactList
        RefreshCompanyListEventHandler = AddressOf RefreshCompanyList
        RefreshGroupListEventHandler = AddressOf RefreshGroupList
        RefreshOpportunityLisEventHandler = AddressOf RefreshOpportunityList
        RefreshListDetailsEventHandler = AddressOf RefreshListDetails
        m_SplitterDistance = 0
        mGroupState = Nothing

        ' Host references are stored before InitializeComponent and before every step below that
        ' reads them.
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

        ' The six filter grids get the default style after InitializeComponent, which creates
        ' them.
        GridExFunctions.GridExSetDefaultStyle(GridEX_DateRange)
        GridExFunctions.GridExSetDefaultStyle(GridEX_AvailUsers)
        GridExFunctions.GridExSetDefaultStyle(GridEX_Custom1)
        GridExFunctions.GridExSetDefaultStyle(GridEX_ShowFor)
        GridExFunctions.GridExSetDefaultStyle(GridEX_YesNo)
        GridExFunctions.GridExSetDefaultStyle(GridEX_ColorRules)

        ' With a blank EntityName only the message is shown. No grid, manager, preferences or host
        ' handlers are set up, so the control stays empty.
        If Me.EntityName = String.Empty Then
            MessageBox.Show("usrViewGeneric:New: Entityname cannot be blank.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            Try
                If Not Me.HostApplication Is Nothing Then
                    AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    ' AfterLogoff is routed to the same handler as BeforeLogoff.
                    AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
                    ' Looked up by command key. If the lookup fails, the exception jumps to the
                    ' outer Catch, and the grid, entity manager, preferences and host handlers
                    ' below are never set up.
                    Dim c As Act.UI.Core.CommandBarControl = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
                    AddHandler c.Click, AddressOf RefreshList
                End If
                Me.Preferences = Preferences
                Me.RuntimeMode = RuntimeMode
                ' Grid creation has its own Try, so a failure here is logged and setup continues.
                ' SetEntityManager then fails on the missing grid label and logs its own error.
                Try
                    Me.usrGridExGeneric = New usrGridExGeneric(Me.HostApplication, Me.HostFramework, Me, version5_GridDesignButtonSupport)
                    AddHandler Me.usrGridExGeneric.uiBtnGridDesign.Click, AddressOf OpenGridExDesigner
                    uiPanelSubEntityList.Controls.Add(Me.usrGridExGeneric)
                    Me.usrGridExGeneric.Dock = DockStyle.Fill
                    Me.usrGridExGeneric.Visible = True
                    Me.usrGridExGeneric.BringToFront()
                Catch exp As Exception
                    LogError.Write(exp, "usrViewGeneric:New:usrGridExGeneric")
                End Try
                ' Must follow grid creation, since it writes the entity display name into the
                ' grid's label.
                SetEntityManager(EntityName)
                LoadPreferences()
                AddHostAppplicationHandlers()
                oDSSubEntities = Preferences.GetSubEntitiesDataSet(Me.HostFramework)
                EntityBindingSource = New BindingSource
                AddHandler EntityBindingSource.CurrentChanged, AddressOf SubItemSave
                ' The view and tab modes are assigned a second time, after preferences load and
                ' host handlers are attached.
                Me.EntityViewMode = EntityViewMode
                Me.EntityTabMode = EntityTabMode
            Catch exp As Exception
                LogError.Write(exp, "usrViewGeneric")
            End Try
        End If
    End Sub


  ''' <summary>
  ''' Builds the list from every selected record row, not just the current row.
  ''' </summary>
  Public ReadOnly Property GetContactListSelected() As Act.Framework.Contacts.ContactList
    Get
      Return GetContactList(Me.usrGridExGeneric.GridEX)
    End Get
  End Property
  Public ReadOnly Property GetContactList(ByVal cGridEX As Janus.Windows.GridEX.GridEX) As Act.Framework.Contacts.ContactList
    Get
      Try
        If cGridEX Is Nothing Then Return Nothing
        Dim i As Integer = 0
        ' The first pass counts only record rows so the array can be sized before it is filled.
        ' Group headers and other non-record rows in the selection are skipped in both passes.
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then i += 1
        Next
        Dim G() As Guid = New Guid(i) {}
        Dim iRow As Integer = 0
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then
            ' GetContact returns Nothing for a row it cannot resolve. Reading .ID then throws,
            ' which is caught below, so one bad row makes the whole selection come back as
            ' Nothing.
            G(iRow) = GetContact(S.GetRow).ID
            iRow += 1
          End If
        Next
        Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, G)
      Catch ex As Exception
        LogError.Write(ex, "GetContactList:GridEx")
      End Try
      Return Nothing
    End Get
  End Property

End Class
