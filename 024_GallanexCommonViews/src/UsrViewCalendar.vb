' Declares the field-level state of a Windows Forms user control that shows activities through
' Janus schedule, day-view schedule and timeline controls, alongside a date-range grid in a
' docking panel and several command-bar commands. Fields declared WithEvents let Handles clauses
' in other parts of this partial class bind to those controls, data columns and commands. Display
' choices are held in private Boolean and string fields, while Friend fields expose preference
' objects, Rules data sources and sub-entity managers to other code in the assembly. Apart from
' the single constant, no field is initialized here, so every reference field starts as Nothing
' and every Boolean as False until assigned.
Imports System.Globalization
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Act.Shared
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Common
Imports Janus.Windows.UI.CommandBars

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Forms
Imports Gallanex.Common.Toolkit
Imports Gallanex.Interfaces
Imports Act.Framework.CustomEntities
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.Events
Imports Act.Framework.Activities
Imports Act.Framework.CustomSubEntities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Designer-style container field that stays Nothing until assigned, so any code that disposes
    ''' through it has to allow for Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The data columns and the Contacts table are declared WithEvents, so their events can be
    ''' handled through Handles clauses.
    ''' </summary>
    Friend WithEvents DataColumn112 As System.Data.DataColumn
    Friend WithEvents DataColumn113 As System.Data.DataColumn
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents ACTActivity As System.Data.DataColumn
    Friend WithEvents DataColumn238 As System.Data.DataColumn
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    ''' <summary>
    ''' Paired commands such as mnuSetDayColor and mnuSetDayColor1 are separate fields, so a handler
    ''' bound to one receives the other's events only if its Handles clause names both.
    ''' </summary>
    Friend WithEvents mnuOpenSeries1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Series As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents uiPanelDateRange As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDateRangeContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnViewMode As Janus.Windows.EditControls.UIButton
    Friend WithEvents UibtnGotoToday As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' Declared with the standard EventHandler signature, so handlers receive a sender and an
    ''' EventArgs.
    ''' </summary>
    Public Event MasterSwitchChanged As System.EventHandler

    ''' <summary>
    ''' Friend references to the host application and framework; nothing here assigns them, so they
    ''' are Nothing until another part of the assembly sets them.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

#Region " Global Variables "

    Friend WithEvents Schedule1 As Janus.Windows.Schedule.Schedule
    Friend WithEvents ScheduleDayView As Janus.Windows.Schedule.Schedule
    Friend WithEvents Timeline1 As Janus.Windows.TimeLine.TimeLine

#End Region

#Region "CalendarView Toolbar"
#End Region

#Region "Global variables"

    ''' <summary>
    ''' As an enum field, this starts at the enum's zero value until assigned.
    ''' </summary>
    Private ViewModeCurrent As ViewMode
    Friend _EntityViewMode As EntityViewMode
    Friend _EntityTabMode As EntityTabMode
    Friend PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Friend PreferencesDIT As Gallanex.Common.Classes.Preferences_Impact
    Friend PreferencesEntityExtended As Gallanex.Common.Classes.Preferences_View
    Friend WithEvents BaseTeamCommand As Janus.Windows.UI.CommandBars.UICommand

    Private RTFTextBox As System.Windows.Forms.RichTextBox
    Friend oProgressBar As frmProgressBar

    Private uiPanelGridExTasksIsVisible As Boolean
    ''' <summary>
    ''' Untyped ArrayLists that start as Nothing; their items come back as Object and need a cast
    ''' when read.
    ''' </summary>
    Private GridEXVisibleColumnList As System.Collections.ArrayList
    Friend AryColorRules As System.Collections.ArrayList
    Friend AryDatesRange As System.Collections.ArrayList
    Private NeedToRefreshCalendarViewPlus As Boolean
    Private NeedToRefreshAfterSelectingMultiples As Boolean
    Private lShowOutlook As Boolean
    Private lShowActColorRules As Boolean
    Private lShowMultipleResources As Boolean
    Private lShowInvitations As Boolean
    Private lShowSecondaryIcons As Boolean
    Private lHideIconAndText As Boolean
    Private lInvitationStatus As Boolean
    Private lProjectStatus As Boolean
    Private lProjectSubEntity As Boolean
    Private lProjectManagerAvailable As Boolean  'this is used to check if a project manager is selected during selecting subentity
    Private HourFormat As Integer

    Private AryActivityIDs As System.Collections.ArrayList
    Private sContactsDisplayType As String
    Private sContactsDisplayOrder As String
    Private lisOrganzer As Boolean
    Private sAccessorName As String

    Private lCompressBlankFields As Boolean
    Private sDividerCharacter As String
    Private lHideMyName As Boolean
    Private lEachFieldOnItsOwnLine As Boolean
    Private lFieldLabel As Boolean
    Private lFieldLabelLength As Integer

#End Region

#Region "DataSources"

    'Dataset for the resouce handling
    Friend odsResouces As Rules
    ''' <summary>
    ''' Each Rules field is an independent data-source reference, and all of them start as Nothing.
    ''' </summary>
    Friend odsDateColors As Rules
    Friend odsColorsRules As Rules
    Friend oDSDateRange As Rules
    Friend odsPriorities As Rules
    Friend odsTypes As Rules
    Friend odsAvailUsers As Rules
    Friend oDSCalendarOptions As Rules
    Friend oDSCalendarFilters As Rules
    Friend oDSCalendarGoogle As Rules

    ''' <summary>
    ''' This Friend _EntityManagerRelations is a different field from the Private
    ''' _EntityManagerRelation declared further down, so assigning one leaves the other unchanged.
    ''' </summary>
    Friend _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend _EntityManagerRelations As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend odsTypesEditForms As Rules
    Friend odsTypesProjects As Rules

#End Region

#Region "Friend submodules"

    'UserControls for the Navigation outlooks
    Friend usrGridExSchedule As usrGridExSchedule
    Friend usrViewTaskList As UsrViewTaskList
    Friend usrPowerNotes As usrPowerNotes
#End Region

#Region "Usercontrol for main grids"

    ''' <summary>
    ''' _ShowSuperToolTip starts False and _CurrentAppointment starts Nothing, so code that reads
    ''' the current appointment has to allow for none being set.
    ''' </summary>
    Private _ShowSuperToolTip As Boolean
    Private _CurrentAppointment As ScheduleAppointment
    Private _SuperTipSettings As Janus.Windows.Common.SuperTipSettings
    Private MyBannerFilter As ScheduleFilterCondition
    Private CalendarViewPlusISMinimized As Boolean
    Private _CurrentActivitybeingAdded As Activity

#End Region

#Region "  Procedures to Initialize the form elements "
    ''' <summary>
    ''' Because this is a Const, its text is compiled into every caller that references it, so a
    ''' caller built against an earlier value keeps that value until it is rebuilt.
    ''' </summary>
    Public Const UnAssignedResourceText As String = "Not Assigned"

    Private oProgress As frmProgressBar
    Private isLoggingOff As Boolean
    ''' <summary>
    ''' prevDate is a DateTime value, so it starts at DateTime.MinValue rather than Nothing, and
    ''' comparisons against it see MinValue until it is assigned.
    ''' </summary>
    Private prevDate As DateTime

    Friend oDSSubEntities As DataSet
    Private _isToolkitInstalled As Boolean

    ''' <summary>
    ''' Declared WithEvents so a Handles clause can react to events from this host command-bar
    ''' control.
    ''' </summary>
    Friend WithEvents ACTRefreshMenu As Act.UI.Core.CommandBarControl
    Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' A public field rather than a property, so any code holding the control can change the data
    ''' mode directly, with no change notification.
    ''' </summary>
    Public EntityDataMode As EntityDataMode

    ''' <summary>
    ''' Like prevDate, this starts at DateTime.MinValue until assigned.
    ''' </summary>
    Private _TimeLineLastDate As DateTime

#End Region

End Class
