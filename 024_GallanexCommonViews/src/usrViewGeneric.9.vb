' Holds part of a user control that shows custom entity records in an embedded grid and ties that
' grid to the host application. The constructor stores the host objects and modes, styles the
' option grids, subscribes to host logoff, closing and refresh events, creates and docks the grid
' control, and then loads preferences and the sub-entity data. The selection helpers read the
' grid's selected record rows, resolve each one to an entity ID, and return those IDs as an entity
' list or as a filtered copy of the item table. The GUID search helpers move the grid to a record,
' and the two toolbar path properties build preference file names from the view mode, tab mode and
' sharing setting.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports Act.Framework
Imports Act.Framework.Extensibility
Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Extensibility
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.UI.Base
Imports Act.Framework.Base
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities.EntityDefinitions

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Janus.Windows.UI.CommandBars

Imports Janus.Windows
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities.Constants
Imports Act.UI.Core.CommandBarControl

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'version5 releases enable these to be set to True for testing
    Private verion5_PivotgridSupport As Boolean = True
    ''' <summary>
    ''' Passed into the usrGridExGeneric constructor in New, so it applies once, when the grid
    ''' control is built.
    ''' </summary>
    Private version5_GridDesignButtonSupport As Boolean = False

    Private NeedToRefreshAfterSelectingMultiples As Boolean = False
    '    Quick Fix Variable
    '    When Escape key is pressed to cancel out of a sub-entity edit/new form, a javascript that sets a dropdown text occurs which runs selection change.
    '    This messes everything up.
    '    A better fix would be to avoid javascript kicking off selection change.
    Private CancelRefresh As Boolean = False


    'Toolbar is defined by 
    ' Module = Entity Name + View Type"
    ' View Type corresponds to the enumerator choice...i.e WithList, DetailsOnly, DashboardOnly
    Private TagModeList As New ArrayList
    '    ToolTip Bag
    Private RTFTextBox As New RichTextBox
    '    ContextMenu

    'Existing code has multiple functions to show two kinds of Contact Details..complete and partial. 
    'Compressing to one type of details pane...but partial will be called "detailsOnly" and complete will be called "dashboardOnly".
    'enumerator control now which type of data interface to be shown.

    Friend _EntityViewMode As EntityViewMode = EntityViewMode.ListView
    ''' <summary>
    ''' Only read by the toolbar path properties when the view mode is FullWindow, where it picks
    ''' the details-specific file name.
    ''' </summary>
    Friend _EntityTabMode As EntityTabMode = EntityTabMode.None


    'DashBoard Display Flags - Used to make and unmake selected options available for dashboard entity
    Private DashboardShowChart As Boolean = True
    Private DashboardShowList As Boolean = False
    Private DashboardShowToolbar As Boolean = False
    Private DashboardShowQuery As Boolean = False
    Private DashboardShowPanels As Boolean = False
    Private DashboardShowTotalRow As Boolean = False


    Private _EntityName As String = String.Empty

    'Sub-Entity Core Properties

    Private _TempEditingRow As Integer = -1
    Private _TempFirstRow As Integer = -1

    Private _ColorInListColumnKey As String = String.Empty
    Private _PositionInListColumnKey As String = String.Empty

    Private ExpandMode As Integer = 0
    Private isLoggingOff As Boolean = False
    Private RuntimeMode As Boolean = False
    Private StartDataSetPath As String = String.Empty
    Private DisconnectedDatabaseName As String = String.Empty

    Private oDSColorsRule As New GridEx.Rules
    Private oDSDateRange As New GridEx.Rules
    Private oDSUsers As New GridEx.Rules
    Private oDSCustom1 As New GridEx.Rules
    Private oDSShowFor As New GridEx.Rules
    Private oDSYesNo As New GridEx.Rules
    Friend oDSQueries As New GridEx.Rules
    Friend odsTypesEditForms As New GridEx.Rules
    Friend odsTypesProjects As New GridEx.Rules

    Friend WithEvents BaseTeamCommand As New Janus.Windows.UI.CommandBars.UICommand

    Private oProgressBar As New frmProgressBar
    Friend oDSSubEntities As New DataSet
    Private oDSEntitySubItems As New DataSet
    ''' <summary>
    ''' The local array with the same name in GetCustomEntityListSelected hides this field inside
    ''' that method.
    ''' </summary>
    Private arGuids As New ArrayList

    Private SQLCurrentSelect As String = String.Empty
    Private SQLCurrentFrom As String = String.Empty
    Private SQLCurrentWhere As String = String.Empty
    Private SQLCurrentOrder As String = String.Empty
    Private _SQLCurrentWherefromFindForm As String = String.Empty
    Private IsCurrentContactQueryAllContacts As Boolean = True
    Private UniquePreferenceFolderName As String = String.Empty
    Private isDesignMode As Boolean = False

    Public EntityDataMode As EntityDataMode = EntityDataMode.CurrentCustomList
    Public EntitySQLMode As EntitySQLStandard = EntitySQLStandard.Standard
    Private EntityBoundMode As Boolean = False

    ''' <summary>
    ''' Built once as fields so the same delegate objects can be attached and detached. The four
    ''' per-entity handlers all go to RefreshList, while this general one goes to RefreshListDetect.
    ''' </summary>
    Private RefreshListEventHandler As New System.EventHandler(AddressOf RefreshListDetect)
    Private RefreshContactListEventHandler As New System.EventHandler(AddressOf RefreshList)
    Private RefreshCompanyListEventHandler As New System.EventHandler(AddressOf RefreshList)
    Private RefreshGroupListEventHandler As New System.EventHandler(AddressOf RefreshList)
    Private RefreshOpportunityLisEventHandler As New System.EventHandler(AddressOf RefreshList)

    Private RefreshListDetailsEventHandler As New System.EventHandler(AddressOf RefreshListDetailsDetect)

    Private m_SplitterDistance As Integer = 0

    ''' <summary>
    ''' Returns Nothing for a non-row, a non-record row, or a row that can't be resolved. For a Guid
    ''' that becomes Guid.Empty, so callers must compare against Guid.Empty rather than test for
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GetSubEntityItemID(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Guid
        Get
            If cRow Is Nothing Then
                Return Nothing
            ElseIf cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                ' A record row without a bound data object is logged as an error, unlike the two
                ' quiet exits above.
                LogError.Write(New Exception("GetSubEntityItemID:cRow=Nothing"), "GetSubEntityItemID:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return CType(cRow.DataRow, Guid)   ' it is a guid which was compared.
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        Return Nothing    ' It is a column index and cannot be used as a key. Thus cRow.RowType is not a Record...check on invoking process
                    Else
                        ' Indexes the bound row by the record GUID column and parses its text.
                        ' Text that isn't a GUID throws, is logged by the Catch, and falls through
                        ' to the final Return Nothing.
                        Return New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CurrentSubEntityItem")
                End Try
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property GetCustomEntityDataSet As DataSet
        Get
            Return oDSEntityItems
        End Get
    End Property

    ''' <summary>
    ''' Each selected record row is resolved through GetSubEntityItem, and rows it can't resolve are
    ''' skipped. The IDs collected are loaded again through EntityManager, so the result holds fresh
    ''' entities rather than the grid's copies. Any failure is logged and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function GetCustomEntityListSelected() As CustomEntityList(Of CustomSubEntityGallanex)
        Dim i As Integer
        Try
            Dim nItems As Integer = usrGridExGeneric.GridEX.SelectedItems.Count

            ' A VB array bound is the highest index, so this array has SelectedItems.Count + 1
            ' slots. It is cut to the resolved records before the lookup.
            Dim arGuids(usrGridExGeneric.GridEX.SelectedItems.Count) As Guid
            ' The counter i advances only for resolved records, so group or total rows in the
            ' selection leave trailing slots unused.
            For Each c As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                If c.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim o As CustomSubEntityGallanex = GetSubEntityItem(c.GetRow)
                    If Not o Is Nothing Then
                        arGuids(i) = o.ID
                        i += 1
                    End If
                End If
            Next
            ' Shrinks the array to exactly i entries. With nothing resolved, i is 0 and the bound
            ' becomes -1, which in VB gives an empty array, not an error.
            ReDim Preserve arGuids(i - 1)

            Return EntityManager.GetCustomEntitiesByID(Nothing, arGuids)
        Catch ex As Exception
            LogError.Write(ex, "GetCustomEntityListSelected")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a separate DataSet holding only the selected records' rows from the EntityItems
    ''' table. The live table bound to the grid is left untouched.
    ''' </summary>
    Public Function GetCustomEntityDataSetSelected() As DataSet
        Try

            Dim nItems As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
            Dim selectedguids As New ArrayList

            For Each c As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems

                If c.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim o As CustomSubEntityGallanex = GetSubEntityItem(c.GetRow)
                    If Not o Is Nothing Then selectedguids.Add(o.ID)
                End If
            Next

            Dim dataSelected As New DataSet
            ' Copy duplicates both the schema and the rows, so deleting below affects only this
            ' copy.
            dataSelected.Tables.Add(oDSEntityItems.Tables("EntityItems").Copy)

            For Each r As DataRow In dataSelected.Tables(0).Rows
                ' The key column name is built from the entity name twice. For an entity named
                ' "Project" it is "Project ProjectID". Rows whose ID isn't in the selected list
                ' are marked deleted.
                If Not selectedguids.Contains(r(String.Concat(EntityName, " ", EntityName, "ID"))) Then r.Delete()
            Next

            ' AcceptChanges commits the deletions, so the returned table holds only the selected
            ' rows and shows no pending changes.
            dataSelected.Tables(0).AcceptChanges()

            Return dataSelected
        Catch ex As Exception
            LogError.Write(ex, "GetCustomEntityDataSetSelected")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Searches the grid's record GUID column for an exact match. On success the grid's current row
    ''' is read back with GetRow, and its DataRowView is unwrapped to the underlying DataRow. The
    ''' method returns Nothing both for no match and for a logged error, so callers can't tell the
    ''' two apart.
    ''' </summary>
    Public Function GetCustomEntityDataRowByID(ByVal Guid As Guid, ByVal EnsureVisible As Boolean) As DataRow
        Try
            If usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey) IsNot Nothing Then
                If usrGridExGeneric.GridEX.Find(usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey), Janus.Windows.GridEX.ConditionOperator.Equal, Guid, -1, 1) Then
                    ' Scrolling is optional, so callers can look up a row without moving the
                    ' visible part of the grid.
                    If EnsureVisible = True Then usrGridExGeneric.GridEX.EnsureVisible()
                    Return CType(CType(usrGridExGeneric.GridEX.GetRow.DataRow, System.Data.DataRowView).Row, System.Data.DataRow)
                Else
                    Return Nothing
                End If
            Else
                ' Thrown only to reach the Catch below, which logs it and returns Nothing.
                Throw New Exception("RecordGUIDColumnKey Column is not in the RootTable.")
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCustomEntityDataRowByID")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same search as GetCustomEntityDataRowByID but reports only whether a match was
    ''' found. A successful call still leaves the grid positioned on the matching record.
    ''' </summary>
    Public Function SetCustomEntityDataRowByID(ByVal Guid As Guid, ByVal EnsureVisible As Boolean) As Boolean
        Try
            If usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey) IsNot Nothing Then
                If usrGridExGeneric.GridEX.Find(usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey), Janus.Windows.GridEX.ConditionOperator.Equal, Guid, -1, 1) Then
                    If EnsureVisible = True Then usrGridExGeneric.GridEX.EnsureVisible()
                    Return True
                Else
                    Return False
                End If
            Else
                Throw New Exception("RecordGUIDColumnKey Column is not in the RootTable.")
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetCustomEntityDataRowByID")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' No return type is declared, so the function returns Object holding True or False. Passing
    ''' Nothing keeps the current list and still returns True.
    ''' </summary>
    Public Function SetCustomEntityList(ByVal EntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal EntitySortCriteria As Object)
        Try
            If EntityList IsNot Nothing Then Me.EntityList = EntityList

            Return True
        Catch ex As Exception
            LogError.Write(ex, "SetCurrentCustomList")
        End Try
        Return False
    End Function

    Private Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    Private Property EntitySortCriteria() As Object
        Get
            Return _EntitySortCriteria
        End Get
        Set(ByVal value As Object)
            _EntitySortCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the value. New attaches SubItemSave to CurrentChanged on the instance
    ''' it assigns, so a BindingSource assigned later through this property has no such handler.
    ''' </summary>
    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    ''' <summary>
    ''' Always False, so any code that depends on it never applies the host's color rules.
    ''' </summary>
    Private ReadOnly Property ShowActColorRules() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Always an empty string.
    ''' </summary>
    Private ReadOnly Property ColorRulesFields() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Picks a mode suffix and joins it to the entity name and a fixed file ending. For example,
    ''' EntityName "Project" in ListView with shared preferences gives PreferenceFolderShared &amp;
    ''' "Project.ListView.ToolbarTop…xml". When the modes match no case, t stays "View" with no
    ''' leading dot, giving "ProjectView.ToolbarTop…xml".
    ''' </summary>
    ReadOnly Property ToolbarFileName As String
        Get
            Dim t As String = "View"
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.PickList
                    t = ".PickList"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Dashboard
                    t = ".DashBoard"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    t = ".ListView"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.FullWindow
                    ' Only FullWindow looks at the tab mode. Any tab mode other than the four
                    ' listed leaves the "View" default in place.
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.ContactDetails
                            t = ".ContactDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.CompanyDetails
                            t = ".CompanyDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.GroupDetails
                            t = ".GroupDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.OpportunityDetails
                            t = ".OpportunityDetails"
                    End Select
            End Select
            ' Shared preferences use a single folder for every database. Otherwise the file sits
            ' under a per-database subfolder named after the current database.
            If Preferences.SharedPreferences Then
                Return Preferences.PreferenceFolderShared & EntityName & t & ".ToolbarTop.V4.2.112.xml"
            Else
                Return Preferences.PreferenceFolder & "CurrentDatabase\" & Preferences.CurrentDatabaseName & "\" & EntityName & t & ".ToolbarTop.V4.2.112.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same suffix choice and folders as ToolbarFileName and differs only in the
    ''' ToolbarFactory ending. A change to one Select must be made in both, or the top and factory
    ''' files will stop pairing up.
    ''' </summary>
    ReadOnly Property ToolbarFactoryFileName As String
        Get
            Dim t As String = "View"
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.PickList
                    t = ".PickList"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Dashboard
                    t = ".DashBoard"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    t = ".ListView"
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.FullWindow
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.ContactDetails
                            t = ".ContactDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.CompanyDetails
                            t = ".CompanyDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.GroupDetails
                            t = ".GroupDetails"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.OpportunityDetails
                            t = ".OpportunityDetails"
                    End Select
            End Select
            If Preferences.SharedPreferences Then
                Return Preferences.PreferenceFolderShared & EntityName & t & ".ToolbarFactory.V4.2.112.xml"
            Else
                Return Preferences.PreferenceFolder & "CurrentDatabase\" & Preferences.CurrentDatabaseName & "\" & EntityName & t & ".ToolbarFactory.V4.2.112.xml"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds a command to the grid's context menu only if no command already has that key. A
    ''' duplicate key keeps the existing command's text and icon, and the new ones are dropped.
    ''' </summary>
    Public Sub AddPopupMenuItem(ByVal sKey As String, ByVal sText As String, ByVal ico As System.Drawing.Icon)
        Try

            Dim addit As Boolean = True
            For Each c As UICommand In ContextMenuGeneric.Commands
                If c.Key = sKey Then
                    addit = False
                End If
            Next
            If addit = True Then
                Dim BaseContactsCommand As New UICommand(sKey, sText)
                BaseContactsCommand.Icon = ico
                ContextMenuGeneric.Commands.Add(BaseContactsCommand)
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddPopupMenuItem")
        End Try
    End Sub

    ''' <summary>
    ''' For a key that is already present, the existing command is made visible again by resetting
    ''' Visible to Default, and its text and icon are left unchanged. A new key adds the command and
    ''' turns on wrapping so the longer toolbar can flow onto more rows.
    ''' </summary>
    Public Sub AddToolBarItem(ByVal sKey As String, ByVal sText As String, ByVal ico As System.Drawing.Icon)

        Try
            With uiToolbarV4
                Dim addit As Boolean = True
                For Each c As UICommand In .Commands
                    If c.Key = sKey Then
                        'Can add icon if needed later
                        addit = False
                        c.Visible = Janus.Windows.UI.InheritableBoolean.Default
                    End If
                Next
                If addit = True Then
                    Dim BaseContactsCommand As New UICommand(sKey, sText)
                    BaseContactsCommand.Icon = ico
                    .Commands.Add(BaseContactsCommand)
                    .Wrappable = Janus.Windows.UI.InheritableBoolean.True
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "AddToolBarItem:ico")
        End Try

    End Sub

#Region "Properties and Settings"

    ''' <summary>
    ''' HostApplication and HostFramework are set before InitializeComponent, so anything that runs
    ''' during designer setup can already see them.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal HostApplicationType As HostApplicationType, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String, ByVal isDesignMode As Boolean)

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.isDesignMode = isDesignMode

        Me.EntityName = EntityName
        Me.HostApplicationType = HostApplicationType
        Me.HostTableName = HostTableName

        Me.StartDataSetPath = StartDataSetPath
        Me.DisconnectedDatabaseName = DisconnectedDatabaseName
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName

        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        '''Set Grid_ex styles
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_DateRange)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_AvailUsers)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Custom1)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_ShowFor)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_YesNo)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_ColorRules)


        ' An empty entity name shows an error and skips all remaining setup. The control is then
        ' left with no grid, no host handlers and no preferences.
        If Me.EntityName = String.Empty Then
            MessageBox.Show("usrViewGeneric:New: Entityname cannot be blank.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            Try
                If Not Me.HostApplication Is Nothing Then
                    AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    ' Both logoff events are routed to the same handler, so it runs once before
                    ' and once after a logoff.
                    AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing

                    ' Finds the host's View > Refresh menu entry by its command URI in the
                    ' "Connected Menus" bar, so the host's own refresh also refreshes this
                    ' control.
                    Dim cmdRefresh As CommandBarControl = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item("act-ui://com.act/application/menu/view/refresh")
                    AddHandler cmdRefresh.Click, AddressOf usrViewRefreshButton_Click
                End If

                ' Preferences is assigned here, after the host handlers and before LoadPreferences
                ' and the sub-entity load further down.
                Me.Preferences = Preferences
                Me.RuntimeMode = RuntimeMode

                ' A failure while creating the grid is logged, and setup continues without it.
                Try
                    ' The control passes itself in, so the grid can call back into this view.
                    usrGridExGeneric = New usrGridExGeneric(Me.HostApplication, Me.HostFramework, Me, version5_GridDesignButtonSupport)
                    AddHandler usrGridExGeneric.uiBtnGridDesign.Click, AddressOf OpenGridExDesigner

                    ' Docked with Fill and brought to the front so the grid takes up the whole
                    ' sub-entity list panel.
                    uiPanelSubEntityList.Controls.Add(usrGridExGeneric)
                    usrGridExGeneric.Dock = DockStyle.Fill
                    usrGridExGeneric.Visible = True
                    usrGridExGeneric.BringToFront()
                Catch ex As Exception
                    LogError.Write(ex, "usrViewGeneric:New:usrGridExGeneric")
                End Try

                'Data Model Setup

                SetEntityManager(EntityName)

                LoadPreferences()

                AddHostAppplicationHandlers()

                ' Replaces the empty DataSet the field started with, using the sub-entity data
                ' from the Preferences argument, the same object assigned to Me.Preferences above.
                oDSSubEntities = Preferences.GetSubEntitiesDataSet(Me.HostFramework)

                ' A new BindingSource is created here, and its CurrentChanged event calls
                ' SubItemSave whenever the current item changes.
                EntityBindingSource = New BindingSource
                AddHandler EntityBindingSource.CurrentChanged, AddressOf SubItemSave

                Me.EntityViewMode = EntityViewMode
                Me.EntityTabMode = EntityTabMode
            Catch ex As Exception
                LogError.Write(ex, "usrViewGeneric")
            End Try
        End If
    End Sub

#End Region

End Class
