' Part of a Windows Forms user control that holds its command-bar items, shared events and working
' state, with no methods of its own. The Janus UICommand fields are declared WithEvents, so any
' Handles clause elsewhere in the class wires to whichever instance each field holds. The Shared
' events let outside code hook entity options, edit, new, delete, duplicate, save, refresh,
' double-click and command actions on every instance at once. The private fields keep the host
' framework objects, field descriptors, SQL clause strings, rule tables, preferences, startup
' settings and the child grid, chart and pivot controls that the rest of the class reads and sets.
Imports System.Data.OleDb
Imports Janus.Data
Imports Janus.Windows.GridEX

Imports Act.Shared
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports Gallanex.Common.Dashboards
Imports Gallanex.UI.Designer

Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports System.Data.SqlClient
Imports System.ComponentModel
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    Friend WithEvents mnuGotoNotAttached1 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Each numbered suffix is a separate UICommand field. Because of WithEvents, assigning a new
    ''' object to one of these fields moves its Handles-bound handlers to that object and detaches
    ''' them from the old one.
    ''' </summary>
    Friend WithEvents mnuGoto2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOmitSelected2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLookupSelected2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoToContact3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoto3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOmitSelected3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLookupSelected3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoToContact4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoto4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOmitSelected4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLookupSelected4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator38 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoToContact5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGoto5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOmitSelected5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLookupSelected5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator40 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesignerColumns3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExpand5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCollapse5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator43 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDockedReset3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDelete9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator50 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExpand6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCollapse6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator51 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesignerColumns8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDockedReset4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiBtnLookupEdit As Janus.Windows.EditControls.UIButton
    Friend WithEvents mnuGoto6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_attach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_attach As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMarkManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMarkManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMarkManager2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityChangeValues1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator17 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Unlike the surrounding UICommand fields, this is a UICommandBar, the toolbar object that
    ''' holds commands rather than a single command.
    ''' </summary>
    Friend WithEvents uiToolbarACT As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuACT_DateRange As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_RecordManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_PickList1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_PickList2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator29 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_PickList11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_PickList21 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator36 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_RecordManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_DateRangeDropDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblDates1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblDates As Janus.Windows.UI.CommandBars.UICommand

#Region "Events New in 2009.1.0"

    ''' <summary>
    ''' Shared events belong to the type, not to an instance, so a handler added here receives
    ''' raises from every usrViewGeneric. The type keeps that handler and its target referenced
    ''' until RemoveHandler is called, even after the control that added it is disposed.
    ''' </summary>
    Public Shared Event EventBeforeOptions As EventHandlerEntity
    Public Shared Event EventAfterOptions As EventHandlerEntity
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventBeforeDuplicate As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity
    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity
    Public Shared Event EventAfterRefresh As EventHandlerEntity

    ''' <summary>
    ''' Double-click notification uses its own delegate type, EventHandlerDoubleClicked, instead of
    ''' EventHandlerEntity, so its subscribers need a matching signature.
    ''' </summary>
    Public Shared Event EventDoubleClicked As EventHandlerDoubleClicked

    ''' <summary>
    ''' Command clicks go through EventHandlerCommand, a separate delegate from the entity events
    ''' above; as a Shared event it reaches every subscriber regardless of which control raised it.
    ''' </summary>
    Public Shared Event EventCommandClick As EventHandlerCommand

    ''' <summary>
    ''' Selection changes use the EventHandlerEntitySelected delegate, distinct from the entity
    ''' lifecycle events.
    ''' </summary>
    Public Shared Event EventCurrentEntityItemsChanged As EventHandlerEntitySelected

#End Region


#Region "Public Properties"

    Private _FilterIndicatorVisible As Boolean
    Private IsWindowsTouchScroll As Boolean
    Private DisplayAllDatesQueryWarning As Boolean
    Private _VirtualMode As Boolean
    ''' <summary>
    ''' Typed As Object, so member access on it is late-bound and a wrong member or type only shows
    ''' up at run time.
    ''' </summary>
    Private _VirtualEntityList As Object
    Private VirtualModePreferenceSwitch As GallanexEnumorators.VirtualMode
    Private VirtualModeColor As System.Drawing.Color
    ''' <summary>
    ''' Friend, so other code in the same assembly can set the override flag and the maximum count
    ''' directly, not only this class.
    ''' </summary>
    Friend VirtualModeOverRide As Boolean
    Friend VirtualMaxCount As Integer



    ''' <summary>
    ''' The parent manager and item use the same generic arguments as the _EntityManager fields
    ''' below, so entities from one can be handed to the other without conversion.
    ''' </summary>
    Private vCustomParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private vCustomParentSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex

    ''' <summary>
    ''' Descriptors are held per entity kind (contact, company, group, opportunity, activity,
    ''' custom); each stays Nothing until assigned.
    ''' </summary>
    Private vContactFieldDescriptor As ContactFieldDescriptor
    Private vCompanyFieldDescriptor As CompanyFieldDescriptor
    Private vGroupFieldDescriptor As GroupFieldDescriptor
    Private vOppFieldDescriptor As MutableEntityFieldDescriptor
    Private vActivityFieldDescriptor As ActivityFieldDescriptor
    Private vCustomFieldDescriptor As CustomEntityFieldDescriptor

    Private _vContactNameFieldDescriptor As ContactFieldDescriptor
    Private _vCompanyNameFieldDescriptor As CompanyFieldDescriptor
    Private _vGroupNameFieldDescriptor As GroupFieldDescriptor
    Private _vOpportunityNameFieldDescriptor As MutableEntityFieldDescriptor
    Private _vHistoryNameFieldDescriptor As HistoryFieldDescriptor
    ''' <summary>
    ''' View and tab modes are Friend, so the child grid, chart and pivot controls in the assembly
    ''' can read them.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode
    Private _vNoteNameFieldDescriptor As NoteFieldDescriptor

    Private NeedToRefreshAfterSelectingMultiples As Boolean
    Private NeedToRefreshTotalRows As Boolean

    Private CancelRefresh As Boolean
    ''' <summary>
    ''' ArrayList stores Object, so every read needs a cast, and a wrong element type only fails at
    ''' run time.
    ''' </summary>
    Private TagModeList As New ArrayList
    Private EditingActive As Boolean
    Private RTFTextBox As RichTextBox


    Friend _ComponentStyle As GallanexEnumorators.ComponentStyle

    Private DashboardShowChart As Boolean
    Private DashboardShowList As Boolean
    Private DashboardShowToolbar As Boolean
    Private DashboardShowQuery As Boolean
    Private DashboardShowPanels As Boolean
    Private DashboardShowTotalRow As Boolean

    Private _EntityName As String
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' As Object, so any sort criteria shape can be stored and a cast is needed to use it.
    ''' </summary>
    Private _EntitySortCriteria As Object

    ''' <summary>
    ''' Both integers start at 0 until assigned, which reads the same as the first row, so 0 alone
    ''' does not show whether a row was ever recorded.
    ''' </summary>
    Private _TempEditingRow As Integer
    Private _TempFirstRow As Integer

    Private _ColorInListColumnKey As String
    Private _PositionInListColumnKey As String

    Private ExpandMode As Integer


    Private isLoggingOff As Boolean
    Private PreferencesEntity As Preferences_View
    Private Preferences As Preferences_Impact

    Private CurrentWorkGroupFolder As String
    Private CurrentDatabaseName As String

    Private RuntimeMode As Boolean
    Private StartUpDataSetPath As String
    Private StartUpConnectString As String
    Private StartupWorkGroupFolder As String
    Private StartupCurrentDatabaseName As String
    Private StartUpIMPFileNameAndPath As String
    Private StartupPadfile As String
    Private StartupUsername As String
    Private Startuppw As String

    Private DisconnectedDatabaseName As String

    'These Enable the Individual Filters(RULES) to be set up based on a Field Data Type
    Private _CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
    ''' <summary>
    ''' These three Rules tables are created with the control. dsAvailableUsers has no New, so it is
    ''' Nothing until assigned, and reading it earlier throws NullReferenceException.
    ''' </summary>
    Private dsColorsRule As New Rules
    Private dsDateRange As New Rules
    Private dsAvailableUsers As Rules

    ''' <summary>
    ''' Friend, so other types in the assembly can read or replace the query rules.
    ''' </summary>
    Friend dsQueries As New Rules


    ''' <summary>
    ''' Neither table is created here; both are Nothing until some code assigns them.
    ''' </summary>
    Friend odsTypesEditForms As Rules
    Friend odsTypesProjects As Rules

    'These next few arrays are used as the list box lists
    Private AryColorRules As ArrayList
    ''' <summary>
    ''' Like AryColorRules, none of these lists is created here, so each is Nothing until assigned.
    ''' </summary>
    Private AryDatesRange As ArrayList
    Private AryUsers As ArrayList
    Private AryShowFor As ArrayList
    Private AryYesNoFields As ArrayList
    Private AryQueries As ArrayList


    ''' <summary>
    ''' Held As Object, so calls on it are late-bound.
    ''' </summary>
    Private ImpactforACT As Object

    ''' <summary>
    ''' Host application, framework, application type and table name are Friend fields, visible to
    ''' the whole assembly.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend HostApplicationType As GallanexEnumorators.HostApplicationType
    Friend HostTableName As ACTData.ACTTableName

    Private oProgressBar As frmProgressBar
    ''' <summary>
    ''' Friend references to the child grid, chart and pivot controls, so other assembly code can
    ''' reach the control hosted inside this one.
    ''' </summary>
    Friend usrGridExGeneric As usrGridExGeneric
    Friend usrChartGeneric As usrChartGeneric
    Friend usrPivotGeneric As usrPivotGeneric


    Private frmSubEntityItemEditGallanex As Gallanex.Common.Classes.frmSubEntityItemEditGallanex
    Private usrSubEntityItemEditGallanex As Gallanex.Common.Classes.usrSubEntityItemEditGallanex
    Private aryfrmSubEntityItem As ArrayList

    Private oDSEntitySubItems As DataSet

    Private arGuids As ArrayList

    ''' <summary>
    ''' The four clause strings have no initializer and are Nothing until set.
    ''' </summary>
    Private SQLCurrentSelect As String
    Private SQLCurrentFrom As String
    Private SQLCurrentWhere As String
    Private SQLCurrentOrder As String

    Private ACTMenuRefreshCommandBar As Act.UI.Core.CommandBarControl
    Private ACTMenuSortCommandBar As Act.UI.Core.CommandBarControl

    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so reading .Length or comparing it works before
    ''' any value is stored, unlike the four SQLCurrent strings.
    ''' </summary>
    Private _SQLCurrentWherefromFindForm As String = String.Empty

#End Region
    ''' <summary>
    ''' Three more managers share the same generic arguments as _EntityManager, so their items are
    ''' the same CustomSubEntityGallanex type.
    ''' </summary>
    Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Private IsCurrentContactQueryAllContacts As Boolean


    Private UniquePreferenceFolderName As String


#Region "Views"
    Private _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable

#End Region


    Private _CurrentActivityList As ActivityList

    ''' <summary>
    ''' Sort criteria arrays are Nothing until assigned, so a length check on them needs a Nothing
    ''' test first.
    ''' </summary>
    Private _CurrentActivitySort() As SortCriteria

    Private _CurrentNoteListArray As ArrayList

    Private _CurrentHistoryListArray As ArrayList
    Private _CurrentHistorySort() As SortCriteria
    Private _CurrentNoteSort() As SortCriteria

    ''' <summary>
    ''' Public and initialised to ACTOLEDB2, so any caller can switch the data mode. EntitySQLMode
    ''' has no initializer and holds the zero value of its enum.
    ''' </summary>
    Public EntityDataMode As GallanexEnumorators.EntityDataMode = GallanexEnumorators.EntityDataMode.ACTOLEDB2
    Public EntitySQLMode As GallanexEnumorators.EntitySQLStandard


#Region "CRUD"

    ''' <summary>
    ''' Keeping each delegate in a field lets the exact instance that was added be passed to
    ''' RemoveHandler later.
    ''' </summary>
    Private RefreshEditFormListEventHandler As Gallanex.Common.Classes.frmSubEntityItemEditGallanex.CustomSubEntityUIEventHandler

    Private RefreshContactListEventHandler As EventHandler
    Private RefreshCompanyListEventHandler As EventHandler
    Private RefreshGroupListEventHandler As EventHandler
    Private RefreshOpportunityLisEventHandler As EventHandler

    Private RefreshListDetailsEventHandler As EventHandler
    Private ACTMenuRefreshEventHandler As Act.UI.Core.CommandBarControl.ItemClicked
    ''' <summary>
    ''' Private and WithEvents, so Handles clauses in this class bind to whatever command object is
    ''' assigned here.
    ''' </summary>
    Private WithEvents mnuACTScheduleSeries As Janus.Windows.UI.CommandBars.UICommand

#End Region


''' <summary>
''' Friend and WithEvents, so assembly code may replace the command, and handlers follow the new
''' object.
''' </summary>
Friend WithEvents BaseTeamCommand As Janus.Windows.UI.CommandBars.UICommand

    Private m_Moving As Boolean
    Private m_SplitterDistance As Integer
    ''' <summary>
    ''' A Hashtable stores keys and values As Object, so each read needs a cast and a missing key
    ''' returns Nothing.
    ''' </summary>
    Private mGroupState As Hashtable

End Class
