' Declares the state of a Windows Forms user control that shows a task list: preference objects,
' host references, rule sets and array lists of task data, lookup filter values, refresh flags,
' and the Janus grids, dock panels and menu commands it works with. Every member here is a field
' or an event with no initializer, so each starts at its type's default value. Option Strict Off
' covers this whole file, so late-bound calls and implicit narrowing conversions compile here and
' fail only at run time.
#Region "Imports"
Option Strict Off

Imports System
Imports System.io
Imports System.Linq
Imports System.threading

Imports System.Data
Imports System.Data.OleDb
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Web

'Gallanex
Imports Gallanex
Imports Gallanex.api
Imports Gallanex.Common
Imports Gallanex.Common.Tools
Imports Gallanex.Common.Type
Imports Gallanex.Common.Utils
Imports Gallanex.development.ID3

'Act
Imports Act
Imports Act.Framework
Imports Act.Framework.Global
Imports Act.Common
Imports Act.Common.Functions
Imports Act.Common.Enumerators
Imports Act.Common.ApplicationSettings

imports Act.Framework.Project
imports Act.Framework.Extended
imports Act.Framework.Relation
imports Act.Framework.Utility
imports Act.Framework.Filter

imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Settings

'Gallanex Common
Imports Gallanex.Common.Enumerators
Imports Gallanex.Common.ResourceDictionaries
Imports Gallanex.Common.Data


Imports Janus.Windows.Schedule
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo

Imports Gallanex.Common.Cryptography
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService.API
Imports Gallanex.Common.Views.TaskListHelper
Imports Gallanex.Common.Views.ViewHash
Imports Gallanex.Common.Views.TaskListPlus
Imports Gallanex.Common.Views.TaskListPlus.UsrViewCalendarElements


Imports System.Drawing.Image
Imports Gallanex.Common.Interfaces
Imports gdata

#End Region


    

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Constructors"

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Shadows hides any inherited member with this name, so code holding the control as a base
    ''' UserControl does not reach this event; it fires only where this class calls RaiseEvent.
    ''' </summary>
    Public Shadows Event MasterSwitchChanged As EventHandler

    Friend VisualStyleManager As usrVisualStyleManager


    Friend PreferencesDIT As Preferences_Impact

  

    ''' <summary>
    ''' These are Friend despite the leading underscore, so any code in this assembly, not only this
    ''' class, can change the view and tab mode.
    ''' </summary>
    Friend _EntityViewMode As Common.Utilities.GallanexEnumorators.EntityViewMode
    Friend _EntityTabMode As Common.Utilities.GallanexEnumorators.EntityTabMode

    ''' <summary>
    ''' Until assigned, the ID is Guid.Empty and the name is Nothing, so code reading them must not
    ''' assume a parent entity is set.
    ''' </summary>
    Private _ParentEntityID As Guid
    Private _ParentEntityName As String
    ''' <summary>
    ''' An unassigned enum field holds whichever member has the value 0.
    ''' </summary>
    Private _ActivityStatusMode As GallanexEnumorators.ActivityStatusMode

    ''' <summary>
    ''' Both host references are Nothing until assigned; any member access before then throws
    ''' NullReferenceException.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As ActFramework

    Friend oDSSubEntities As DataSet

    Private UniquePreferenceFolderName As String
    Private isLoggingOff As Boolean

    ''' <summary>
    ''' Shared, so there is one value per application domain across every instance of the control;
    ''' assigning it from one instance replaces it for all the others.
    ''' </summary>
    Friend Shared _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Shared _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Shared _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' All eight Rules fields share one type and are Nothing until assigned.
    ''' </summary>
    Friend oDSTasksColorsRules As Gallanex.Common.GridEx.Rules
    Friend oDSTasksPriorities As Gallanex.Common.GridEx.Rules
    Friend oDSTasksTypes As Gallanex.Common.GridEx.Rules
    Friend oDSTasksDates As Gallanex.Common.GridEx.Rules
    Friend oDSTasksAvailUsers As Gallanex.Common.GridEx.Rules
    Friend oDSTasksOptions As Gallanex.Common.GridEx.Rules
    Friend odsTypesEditForms As Gallanex.Common.GridEx.Rules
    Friend odsTypesProjects As Gallanex.Common.GridEx.Rules

    'IN MEMORY TABLE USED FOR LOOKUP DATE RANGE IN ALL ACT MODE
    Public dtGridExChild As DataTable

#Region " Activities "
    'ARRAY WITH ALL ACTIVITIES IN MEMORY
    Friend AryActivities As ArrayList
    ''' <summary>
    ''' ArrayList stores Object, and with Option Strict Off each read is converted at run time, so
    ''' an element of the wrong type fails only when used, with InvalidCastException.
    ''' </summary>
    Friend AryTaskPriorities As ArrayList
    Friend AryTaskTypes As ArrayList
    Friend AryTaskDates As ArrayList
    Friend AryTaskAvailUsers As ArrayList
    Friend AryTaskOptions As ArrayList
#End Region

    'page setup doc. for print

    Friend Shared oProgressBar As frmProgressBar

    'A juice control to load the text for FONT PROPERTIES
    Private RTFTextBox As System.Windows.Forms.RichTextBox

    'A status bar with some description fields
    Private StatusBar As System.Windows.Forms.StatusBar

    'Field chooser default position
    Private FieldChooserX As Integer
    ''' <summary>
    ''' Both coordinates start at 0 until a position is stored.
    ''' </summary>
    Private FieldChooserY As Integer
    Friend usrGridEXActivities As usrGridEXActivities

    ''' <summary>
    ''' Nothing until assigned, like the activities grid wrapper above it.
    ''' </summary>
    Friend usrGridEXInvitations As usrGridEXInvitations


    'For grouping expand/collapse persistence
    Private mGroupState As Hashtable


#End Region

    ''' <summary>
    ''' The column key strings below start as Nothing, so a lookup by key must not run before they
    ''' are assigned.
    ''' </summary>
    Friend PreferencesTLP As Preferences_TaskList
    Private _ColorInListColumnKey As String
    Private _PositionInListColumnKey As String
    Private _RecordGUIDColumnKey As String
    ''' <summary>
    ''' The Boolean flags start False and the two Integer timings start at 0.
    ''' </summary>
    Friend SkipRefresh As Boolean
    Friend BindSelectors As Boolean
    Friend TaskListLastRefreshTime As Integer
    Friend TaskListShowProgressBarTime As Integer


    ''' <summary>
    ''' Every one of these flags starts False, so the first-time and need-to-refresh checks read as
    ''' not set until code assigns them.
    ''' </summary>
    Private loFormFloat As Boolean

    Private loFormFloatFirstTimeGrid As Boolean
    Private loFormFloatFirstTimeCalendar As Boolean
    Private NeedToRefreshTaskListPlus As Boolean
    Private NeedToRefreshAfterSelectingMultiples As Boolean

    ''' <summary>
    ''' Starts False, like the other flags.
    ''' </summary>
    Private ACTDatabaseOutOfSync As Boolean

    ''' <summary>
    ''' Unassigned dates hold Date.MinValue, the DataSets hold Nothing and the Booleans False, so a
    ''' lookup built from these defaults has no date range, type, priority or user data set.
    ''' </summary>
    Private _LookupStartDate As Date
    Private _LookupEndDate As Date
    Private _LookupTypes As DataSet
    Private _LookupPriorities As DataSet
    Private _LookupUser As DataSet
    Private _LookupShowCleared As Boolean
    Private _LookupShowPrivate As Boolean
    Private _LookupShowOnlyTimeless As Boolean

    ''' <summary>
    ''' WithEvents means any Handles clause naming this field is attached when the field is
    ''' assigned, and reassigning it moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents GridEXOptionsDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiBtnMoreOptions As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiPanelDetailsTypes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDetailsTypesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup1 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents GridEXTypesDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuOptions_General As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents mnu_Layout_DropDown As Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' Nothing until assigned, so reading Length or indexing it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _LookupActivityIDs() As Guid
    Friend WithEvents pnlGridExActivities As System.Windows.Forms.Panel
    ''' <summary>
    ''' This is a host-application command bar control, not a Janus command, and WithEvents lets
    ''' this class handle its events through Handles clauses.
    ''' </summary>
    Friend WithEvents ACTRefreshMenu As Act.UI.Core.CommandBarControl
    Friend WithEvents mnuOptions3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' Public and without validation, so any assembly referencing the control can change the data
    ''' mode at any time.
    ''' </summary>
    Public EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The date range grid and the user and option panels below are WithEvents like the other
    ''' controls, so Handles clauses bind to whatever object each field holds.
    ''' </summary>
    Friend WithEvents GridEXDateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelOptions As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelOptionsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXOptions As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXAvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents EXPORT2EXCELCOLOR1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport2ExcelColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents FORMAT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FORMAT3 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Two DataColumn objects are declared WithEvents alongside the controls, so their events can
    ''' be handled with Handles clauses as well.
    ''' </summary>
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn

    ''' <summary>
    ''' The context menu and the commands after it are separate UICommand fields; each is Nothing
    ''' until assigned, and its handlers bind only once it is.
    ''' </summary>
    Friend WithEvents ContextMenuACT As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ACT_Schedule1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Call1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Meeting1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_todo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_other1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Erase_Activity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Filter_Task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Print_task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Call As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Meeting As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_other As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Reschedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ViewDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Send_activity_email As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Goto_contact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Create_lookup As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Filter_Task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Customize_columns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Print_task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_todo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ReAssignUser As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Last field of the class part; the separators before it are UICommand fields too and follow
    ''' the same WithEvents rules.
    ''' </summary>
    Friend WithEvents mnuACT_TLP_Help As Janus.Windows.UI.CommandBars.UICommand


#End Region

End Class
