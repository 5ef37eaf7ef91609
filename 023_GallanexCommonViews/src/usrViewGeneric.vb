' Declares the fields of a Windows Forms user control, which is a partial class marked as
' designer-generated. The fields hold toolbar and panel controls, child grid, chart and pivot
' views, theme colours, SQL clause strings, sort criteria, rule tables, preference objects and
' stored event-handler delegates. Every member of the class can read and change them. Controls
' declared WithEvents can be wired with Handles clauses. The Shared events are raised at class
' level, so a subscriber hears them from every instance of the control.
Imports Janus.Windows
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.FileServer
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Reporting
Imports System.Threading
Imports Act.Framework.WordProcessing
Imports Win32
Imports Janus.Windows.UI.CommandBars
Imports Janus.Data
Imports Network
Imports Network.Connection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stays Nothing until assigned; disposing an IContainer disposes the components added to it,
    ''' so anything placed in it goes away together with it.
    ''' </summary>
    Private Components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses;
    ''' assigning a new object to such a field unhooks the old one and hooks the new one.
    ''' </summary>
    Friend WithEvents pnlPreviewTop As System.Windows.Forms.Panel
    Friend WithEvents uiBtnClosePreviewPanel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlPreviewFill As PanelRoundedGallanex
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbFields As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnManageLookups As System.Windows.Forms.Button
    Friend WithEvents bbShowDetailsPanel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowPreviewPanel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbGrouping As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbFilterRow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowPanelFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbCollaspe As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbDetails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAlertSubItems As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbAlertCreate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAlertEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNotificationSubItems As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbNotificationCreate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNotificationEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowTotals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbReportsSubItems As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbReportsCreate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbReportsEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbEmailSelected As DevExpress.XtraBars.BarButtonItem


#Region "Global Variable"

    ''' <summary>
    ''' Friend gives other code in the same assembly direct access to these child views; each stays
    ''' Nothing until an instance is assigned, so code reaching them must allow for that.
    ''' </summary>
    Friend usrGridExGeneric As usrGridExGeneric
    Friend usrChartGeneric As usrChartGeneric
    Friend usrPivotGeneric As usrPivotGeneric
    Dim ThemeStatus As Boolean
    ''' <summary>
    ''' Each of these three colours has a counterpart with the OFF suffix on the next line; Color
    ''' fields start as Color.Empty until set.
    ''' </summary>
    Dim ThemeBackgroundColor, ThemeForeGroundColor, ThemeListForeGroundColor As System.Drawing.Color
    Dim ThemeBackgroundColorOFF, ThemeForeGroundColorOFF, ThemeListForeGroundColorOFF As System.Drawing.Color

    ''' <summary>
    ''' Declared as Object, which has no events, so a Handles clause cannot bind to it; wiring an
    ''' event needs AddHandler on a cast to a concrete type.
    ''' </summary>
    Friend WithEvents NavBarMobileTop As Object

    Dim globalCounter As Integer
    Private lSkipRefreshList As Boolean

    Private pnlPreviewGallanex As PanelRoundedGallanex

    Dim CurrentLookupFileName As Object
    ''' <summary>
    ''' An array field declared without a size is Nothing until an array is assigned, so reading its
    ''' Length first needs a Nothing check.
    ''' </summary>
    Dim CurrentLookupCriteria() As Act.Framework.Lookups.Criteria

    Dim PauseFilterChangeEvent As Boolean
    ''' <summary>
    ''' Starts at DateTime.MinValue until it is first assigned.
    ''' </summary>
    Dim LastRefreshTime As DateTime

    Dim frmActEntityEditGallanex As frmActEntityEditGallanex

    ''' <summary>
    ''' Shared events belong to the class, not to an instance: a handler added here receives raises
    ''' from every usrViewGeneric and stays referenced by the class until removed, which also keeps
    ''' the handler's target object alive.
    ''' </summary>
    Public Shared Event EventBeforeOptions As EventHandlerEntity
    Public Shared Event EventAfterOptions As EventHandlerEntity
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventNew As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventBeforeDuplicate As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity

    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity
    ''' <summary>
    ''' These events use command, double-click and selection handler types, unlike the entity
    ''' handler type above, so subscribers need matching signatures.
    ''' </summary>
    Public Shared Event EventCommandClick As EventHandlerCommand
    Public Shared Event EventDoubleClicked As EventHandlerDoubleClicked
    Public Shared Event EventAfterRefresh As EventHandlerEntity
    Public Shared Event EventCurrentEntityItemsChanged As EventHandlerEntitySelected

    Private _FilterIndicatorVisible As Boolean

    Dim IsWindowsTouchScroll As Boolean
    Dim IsUseDynamicMemberships As Boolean

    Dim DisplayAllDatesQueryWarning As Boolean
    ''' <summary>
    ''' Nothing until a Stopwatch is created and assigned; reading its elapsed time before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim sw_FilterApplied As Stopwatch

    Dim FirstTimeNeedToSetOrder As Boolean

    Dim ApplicationMode As GallanexEnumorators.ApplicationMode

    Dim bbScheduleCustom As DevExpress.XtraBars.BarButtonItem
    Dim bbTeamCustom As DevExpress.XtraBars.BarButtonItem
    Dim bbAlertReport As DevExpress.XtraBars.BarButtonItem
    Dim bbNotification As DevExpress.XtraBars.BarButtonItem
    Dim bbReport As DevExpress.XtraBars.BarButtonItem

    Dim CurentOpportunityLookup As Act.Framework.Lookups.OpportunityLookup

    Dim showToolbarComponent As Boolean
    Dim showModePanelComponent As Boolean
    Private _VirtualMode As Boolean
    ''' <summary>
    ''' Typed as Object, so code reading the list or its ID must cast to the concrete type first.
    ''' </summary>
    Private _VirtualEntityList As Object
    Private _VirtualEntityListID As Object
    Private VirtualModeColor As Color
    ''' <summary>
    ''' Friend, so other types in the assembly can set these directly; VirtualMaxCount is 0 until
    ''' assigned.
    ''' </summary>
    Friend VirtualModeOverRide As Boolean
    Friend VirtualMaxCount As Integer


    Dim vCustomParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim vCustomParentSubEntityItem As CustomSubEntityGallanex

    Dim vCompanyFieldDescriptor As CompanyFieldDescriptor
    Dim vGroupFieldDescriptor As GroupFieldDescriptor
    Dim vOppFieldDescriptor As MutableEntityFieldDescriptor
    Dim vActivityFieldDescriptor As ActivityFieldDescriptor
    Dim vCustomFieldDescriptor As CustomEntityFieldDescriptor
    Dim _vContactNameFieldDescriptor As ContactFieldDescriptor
    Dim _vCompanyNameFieldDescriptor As CompanyFieldDescriptor
    Dim _vGroupNameFieldDescriptor As GroupFieldDescriptor
    Dim _vOpportunityNameFieldDescriptor As MutableEntityFieldDescriptor
    Dim _vHistoryNameFieldDescriptor As HistoryFieldDescriptor
    Dim _vNoteNameFieldDescriptor As NoteFieldDescriptor

    Dim NeedToRefreshAfterSelectingMultiples As Boolean

    ''' <summary>
    ''' These data containers stay Nothing until created, so tables or rows cannot be added to them
    ''' before that.
    ''' </summary>
    Dim dtTotalRows As System.Data.DataTable
    Dim dsNotificationTable As System.Data.DataSet
    Dim dsReportsTable As System.Data.DataSet

    Dim CancelRefresh As Boolean
    Dim EditingActive As Boolean

    Dim RTFTextBox As RichTextBox

    ''' <summary>
    ''' Enum fields start at the member whose underlying value is 0 until assigned.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode
    Friend _ComponentStyle As GallanexEnumorators.ComponentStyle

    Dim DashboardShowChart, DashboardShowList, DashboardShowToolbar As Boolean
    Dim DashboardShowQuery, DashboardShowPanels As Boolean
    Dim DashboardShowTotalRow As Boolean

    Dim _EntityName As String
    Dim _EntityNameParent As String
    Dim _EntityDescriptor As CustomEntityDescriptor
    Dim _EntityBindingSource As BindingSource
    Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' A public String field that any caller may overwrite; it stays Nothing until set.
    ''' </summary>
    Public CONTACTGROUPID As String

    Private _TempEditingRow As Integer
    Private _TempFirstRow As Integer

    Dim _ColorInListColumnKey As String
    Dim _PositionInListColumnKey As String

    Dim isLoggingOff As Boolean

    Private PreferencesEntity As Preferences_View
    Private Preferences As Preferences_Impact

    Dim CurrentWorkGroupFolder As String
    Dim CurrentDatabaseName As String
    Dim RuntimeMode As Boolean

    ''' <summary>
    ''' The startup values are kept apart from the current workgroup folder and database name above,
    ''' so both sets can be held at once; every String here is Nothing until assigned.
    ''' </summary>
    Dim StartUpDataSetPath As String
    Dim StartUpConnectString As String
    Dim StartupWorkGroupFolder As String
    Dim StartupCurrentDatabaseName As String
    Dim StartUpIMPFileNameAndPath As String
    Dim StartupPadfile As String
    Dim StartupUsername As String
    Dim Startuppw As String
    Dim DisconnectedDatabaseName As String



    Dim _CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
    Dim dsColorsRule As Rules
    Dim dsDateRange As Rules
    Dim dsAvailableUsers As Rules
    ''' <summary>
    ''' Friend, unlike the Rules fields just above, so code elsewhere in the assembly can reach the
    ''' query, edit-form and project rule sets.
    ''' </summary>
    Friend dsQueries As Rules
    Friend odsTypesEditForms As Rules
    Friend odsTypesProjects As Rules

    ''' <summary>
    ''' ArrayList stores elements as Object, so each item needs a cast when read back, and a wrong
    ''' cast fails only at run time.
    ''' </summary>
    Dim AryColorRules As ArrayList
    Dim AryColorRulesPanel As ArrayList
    Dim AryDatesRange As ArrayList
    Dim AryUsers As ArrayList
    Dim AryShowFor As ArrayList
    Dim AryYesNoFields As ArrayList
    Dim AryQueries As ArrayList

    Dim WithEvents BaseTeamCommand As Janus.Windows.UI.CommandBars.UICommand
    Dim ImpactforACT As Object
    Friend HostApplication As ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend HostApplicationType As HostApplicationType
    Friend HostTableName As ACTTableName
    Dim oProgressBar As frmProgressBar
    Dim progessbarTimer As Integer
    Friend GridexFilter As Janus.Windows.GridEX.GridEX
    Private frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex
    Private usrSubEntityItemEditGallanex As usrSubEntityItemEditGallanex
    Dim aryfrmSubEntityItem As ArrayList
    Dim oDSEntitySubItems As DataSet

    Dim arGuids As ArrayList
    Dim gCurrentContactID As Guid

    ''' <summary>
    ''' The SELECT, FROM, WHERE, GROUP BY and ORDER BY parts are held as separate strings, so one
    ''' clause can change without rebuilding the others; they must be joined in SQL clause order to
    ''' form a valid statement.
    ''' </summary>
    Dim SQLCurrentSelect As String
    Dim SQLCurrentFrom As String
    Dim SQLCurrentWhere As String
    Dim SQLGroupBy As String
    Dim SQLCurrentOrder As String

    Dim ACTMenuRefreshCommandBar As CommandBarControl
    Dim ACTMenuSortCommandBar As CommandBarControl

    Dim _SQLCurrentWherefromFindForm As String

    'sub entities
    Dim _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The relation and parent managers share one generic type with the extended manager on the
    ''' line above, so any of them can hold a manager for the same item type.
    ''' </summary>
    Dim _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Dim IsCurrentContactQueryAllContacts As Boolean
    Dim UniquePreferenceFolderName As String
    Dim _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable

    Dim _oWord As Object

    Dim _CurrentActivityList As ActivityList
    ''' <summary>
    ''' Each sort-criteria array is Nothing until assigned, so a sort built from one must check for
    ''' that.
    ''' </summary>
    Dim _EntitySortCriteriaExtended() As Act.Shared.Collections.SortCriteria
    Dim _ListAloneSortCriteria() As Act.Shared.Collections.SortCriteria
    Dim _CustomTableSortCriteria() As Act.Shared.Collections.SortCriteria
    Dim _CurrentActivitySort() As Act.Shared.Collections.SortCriteria
    Dim _CurrentProduct_ServiceSort() As Act.Shared.Collections.SortCriteria
    Dim _CurrentHistoryList As HistoryList
    Dim _CurrentEntityListArray As ArrayList
    Public EntityDataMode As EntityDataMode
    Public EntitySQLMode As EntitySQLStandard

    Dim _ImageListYesNo As ImageList
    Private _ImageListYesNoPref As ImageList

    ''' <summary>
    ''' Keeping each handler delegate in a field lets the same instance be passed to RemoveHandler
    ''' later; a delegate built again from the same method and target would also match, but a new
    ''' lambda would not.
    ''' </summary>
    Private RefreshEditFormListEventHandler As frmSubEntityItemEditGallanex.CustomSubEntityUIEventHandler
    Private RefreshF5EventHandler As CommandBarControl.ItemClicked
    Private RefreshContactTabControl As EventHandler
    Private RefreshCompanyTabControl As EventHandler
    Private RefreshGroupTabControl As EventHandler
    Private RefreshOpportunityTabControl As EventHandler
    Private RefreshSortChange As CommandBarControl.ItemClicked
    Private RefreshContactCustomListEventHandler As EventHandler
    Private RefreshCompanyCustomListEventHandler As EventHandler
    Private RefreshGroupCustomListEventHandler As EventHandler
    Private RefreshOpportunityCustomLisEventHandler As EventHandler
    Private RefreshContactListEventHandler As EventHandler
    Private RefreshCompanyListEventHandler As EventHandler
    Private RefreshGroupListEventHandler As EventHandler
    Private RefreshOpportunityLisEventHandler As EventHandler
    Private RefreshListDetailsEventHandler As EventHandler
    Private ACTMenuRefreshEventHandler As CommandBarControl.ItemClicked

    ''' <summary>
    ''' WithEvents, so this command's events can be handled with Handles clauses, and assigning a
    ''' different UICommand moves that wiring to it.
    ''' </summary>
    Private WithEvents mnuACTScheduleSeries As UICommand

    Private m_Moving As Boolean
    Private m_SplitterDistance As Integer
    ''' <summary>
    ''' Hashtable keys and values are Object and unordered; the table is Nothing until created.
    ''' </summary>
    Private mGroupState As Hashtable
#End Region

End Class
