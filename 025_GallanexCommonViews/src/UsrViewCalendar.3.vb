' Builds a calendar user control that hosts a schedule, a day view, a timeline created on demand,
' a task list grid and a notes panel inside dock panels, and ties its lifetime to the host
' application's logon cycle. The constructor creates the child controls, loads preferences and the
' toolbar layout, and subscribes to host events. After logon, HostApplicationAfterLogon loads
' preferences, binds selectors, refreshes and subscribes to activity change events. Logoff and UI
' closing share the isLoggingOff flag, so preferences are saved and handlers detached only once.
' setViewMode switches between the schedule and timeline panels and carries the current date
' across; swapViewMode toggles between them and then refreshes.
#Region " Imports "

Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.ModuleOptions

Imports System.IO
Imports System.Globalization
Imports System.ComponentModel

Imports Microsoft.Win32.TaskScheduler

Imports Janus.Data
Imports Janus.Windows.UI
Imports Janus.Windows.Ribbon
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars

#End Region

#Region " usrViewCalendar "

Partial Public Class UsrViewCalendar
   Inherits System.Windows.Forms.UserControl

#Region " Properties "

   ''' <summary>
   ''' Held as Object so members such as Explorer, CurrentViewName and UIActivityManager are reached
   ''' late bound, and it is cast to ActApplication only where events are wired. When it is Nothing,
   ''' the control runs without a host: preferences load in the constructor and view changes refresh
   ''' at once.
   ''' </summary>
   Private HostApplication As Object    ' Act.UI.ActApplication UI's Class.
   Friend HostFramework As Act.Framework.ActFramework
   Private _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.BaseForm
   Private _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Single
   ''' <summary>
   ''' Disposed and set to Nothing during logoff teardown along with the child schedule and grid
   ''' controls.
   ''' </summary>
   Private BaseTeamCommand As New UICommand
   Private RTFTextBox As New RichTextBox
   Private uiPanelGridExTasksIsVisible As Boolean = False
   Private GridEXVisibleColumnList As New ArrayList
   ''' <summary>
   ''' Set when a refresh is wanted but the calendar view is not on screen;
   ''' HostApplication_CurrentViewChanged clears it and refreshes once the host switches to the
   ''' calendar view.
   ''' </summary>
   Public NeedToRefreshCalendarViewPlus As Boolean = False
   Public NeedToRefreshAfterSelectingMultiples As Boolean = False
   Public lShowOutlook As Boolean = False
   Public lShowActColorRules As Boolean = False
   Public lShowMultipleResources As Boolean = False
   Public lShowInvitations As Boolean = False
   Public lShowSecondaryIcons As Boolean = False
   Public lHideIconAndText As Boolean = False
   Public lInvitationStatus As Boolean = False
   Public lProjectStatus As Boolean = False
   Public lProjectSubEntity As Boolean = False
   Public lProjectManagerAvailable As Boolean = False
   Public HourFormat As Int32 = 0
   Public AryActivityIDs As New ArrayList
   Public sContactsDisplayType As String = String.Empty, sContactsDisplayOrder As String = "LASTNAME"
   Public lisOrganzer As Boolean = False
   Public sAccessorName As String = String.Empty
   Public lCompressBlankFields As Boolean = True
   Public sDividerCharacter As String = String.Empty
   Public lHideMyName As Boolean = False
   Public lEachFieldOnItsOwnLine As Boolean = False
   Public lFieldLabel As Boolean = True
   Public lFieldLabelLength As Integer = 3
   Dim odsResouces As New Rules
   Dim odsDateColors As New Rules
   Dim odsColorsRules As New Rules
   Dim oDSDateRange As New Rules
   Dim odsPriorities As New Rules
   Dim odsTypes As New Rules
   Dim odsAvailUsers As New Rules
   Dim oDSCalendarOptions As New Rules
   Friend oDSCalendarFilters As New Rules
   Dim oDSCalendarGoogle As New Rules
   Friend odsTypesEditForms As New Rules
   Dim odsTypesProjects As New Rules
#End Region

#Region " Functions "

#End Region

#Region " Public Methods "

   ''' <summary>
   ''' The order matters: host references and view modes are stored first, then preferences are
   ''' loaded, because the schedule, task list and notes panel built afterwards read PreferencesCVP
   ''' and the host framework. Each stage has its own Try, so a failure in preferences is logged and
   ''' construction continues with the controls.
   ''' </summary>
   Public Sub New(ByVal HostApplication As Object, _
                  ByVal HostFramework As ActFramework, _
                  ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                  ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                  ByVal ScheduleMode As ScheduleMode)

      Call MyBase.New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()
      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.EntityViewMode = EntityViewMode
      Me.EntityTabMode = EntityTabMode
      AddHandlersForHost()
      ' isToolkitInstalled becomes False only when none of the three plugin files exist in the
      ' Plugins folder under the startup path; any single one of them is enough to set it True.
      If Not (File.Exists(System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.UI.Impact.v5.dll")) _
      And Not (File.Exists(System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.UI.Impact.Tables.v5.dll")) _
      And Not (File.Exists(System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.UI.Impact.TablesRuntime.v5.dll")) Then
         isToolkitInstalled = False
      Else
         isToolkitInstalled = True
      End If

      Try
         ' Per-view preferences come from a folder under the user's documents, plus the workgroup
         ' path and the current database. When this fails it is only logged, and PreferencesCVP
         ' stays unset for the steps that follow.
         PreferencesCVP = New Gallanex.Common.Classes.Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
      Catch ex As Exception
         LogError.Write(ex, "New:NewPreferences")
      End Try

      Try
         Preferences = New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
         Preferences.CurrentDatabaseName = HostFramework.CurrentDatabase
         ' Reload shared preferences to the View Prefernces.
         PreferencesCVP.SharedPreferences = Preferences.SharedPreferences
         ' Read DataTables to Get latest Schema.
         AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
         ' Fills DBNull columns with usable defaults, so later code can read them without null
         ' checks. A missing display name falls back to the custom table name, flags become False
         ' and the calendar text fields become empty strings.
         For Each Row As DataRow In AvailViewsDataTable
            If Row("ViewCustomTableDisplayName") Is System.DBNull.Value Then
               Row("ViewCustomTableDisplayName") = Row("ViewCustomTableName")
            End If
            If Row("MultiMonitor") Is System.DBNull.Value Then
               Row("MultiMonitor") = False
            End If
            If Row("CalendarSwitch") Is System.DBNull.Value Then
               Row("CalendarSwitch") = False
            End If
            If Row("CalendarDataEntryForm") Is System.DBNull.Value Then
               Row("CalendarDataEntryForm") = String.Empty
            End If

            If Row("CalendarStartDate") Is System.DBNull.Value Then
               Row("CalendarStartDate") = String.Empty
            End If
            If Row("CalendarEndDate") Is System.DBNull.Value Then
               Row("CalendarEndDate") = String.Empty
            End If
            If Row("CalendarDescription") Is System.DBNull.Value Then
               Row("CalendarDescription") = String.Empty
            End If
         Next

      Catch ex As Exception
         LogError.Write(ex, "New:NewPreferencesDIT")
      End Try

      Try

         ' Both schedules go through SetScheduleDefault before their view is set, so they share
         ' the same base configuration. Only the main schedule takes the ScheduleMode passed in,
         ' and the day view is always fixed to DayView.
         Schedule1 = New Schedule
         Schedule1.Name = "Schedule1"
         SetScheduleDefault(Schedule1)

         Schedule1.View = ScheduleMode

         If False Then

            Dim ViewControlContainer As New DBPanel
            ViewControlContainer.Controls.Add(Schedule1)
            uiPanelScheduleContainer.Controls.Add(ViewControlContainer)
            ViewControlContainer.Dock = DockStyle.Fill
            ViewControlContainer.BringToFront()

         Else
            uiPanelScheduleContainer.Controls.Add(Schedule1)

         End If


         Schedule1.Dock = DockStyle.Fill
         Schedule1.BringToFront()
         ' DAY VIEW
         ScheduleDayView = New Schedule
         ScheduleDayView.Name = "ScheduleDayView"
         SetScheduleDefault(ScheduleDayView)
         uiPanelDayViewContainer.Controls.Add(ScheduleDayView)
         uiPanelDayView.Closed = False
         ScheduleDayView.View = ScheduleView.DayView
         ScheduleDayView.Dock = DockStyle.Fill
         ScheduleDayView.BringToFront()

         ' The grid schedule and the notes panel receive Me, so they can call back into this
         ' control.
         usrGridExSchedule = New usrGridExSchedule(HostApplication, HostFramework, Me)

         ' The task list is built in view-only table mode with an empty filter. HideSelection is
         ' turned off so the selected row stays highlighted even when the grid loses focus.
         usrViewTaskList = New UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewOnlyTable, GallanexEnumorators.EntityTabMode.Single, String.Empty)
         uiPanelGridExTasksContainer.Controls.Add(usrViewTaskList)
         usrViewTaskList.Dock = DockStyle.Fill
         usrViewTaskList.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.TriState.False

         ' Only seven activity columns stay visible: cleared flag, type, occur time, time string,
         ' priority, scheduled-with and resources. Every other column is hidden, whatever its
         ' default was.
         For Each oColumn As GridEXColumn In usrViewTaskList.usrGridEXActivities.GridExActivities.RootTable.Columns

            Select Case oColumn.DataMember
               Case "ACTIVITY IsCleared"
                  oColumn.Visible = True
               Case "ACTIVITY Type"
                  oColumn.Visible = True
               Case "ACTIVITY OccurTime"
                  oColumn.Visible = True
               Case "ACTIVITY TimeString"
                  oColumn.Visible = True
               Case "ACTIVITY Priority"
                  oColumn.Visible = True
               Case "ACTIVITY ScheduledWith"
                  oColumn.Visible = True
               Case "ACTIVITY Resources"
                  oColumn.Visible = True
               Case Else
                  oColumn.Visible = False
            End Select

         Next

         usrPowerNotes = New usrPowerNotes(HostApplication, HostFramework, Me, PreferencesCVP)
         uiPanelPowerNotesContainer.Controls.Add(usrPowerNotes)
         usrPowerNotes.Dock = DockStyle.Fill
         ' Linking the calendar to Schedule1 lets a selection in the calendar drive the dates the
         ' schedule shows. MultiWeekOrMonth lets the user pick whole weeks or a month.
         calendar1.Schedule = Schedule1

         calendar1.SelectionStyle = CalendarSelectionStyle.MultiWeekOrMonth

         Try
            ' At construction Timeline is still Nothing, so this call sets Schedule1.Date to today
            ' and opens the schedule panel with the timeline panel closed.
            setViewMode(ViewMode.Schedule)
         Catch ex As Exception
            ' Sometime we get Height and/or width = 0 ERROR If we keep it on with uiPanelSchedule.Closed = False and everythings will be ok.
         End Try

         ' With a host, preferences wait for the AfterLogon event. Without a host, they are loaded
         ' right away. Both BeforeLogoff and AfterLogoff go to the same teardown handler, and its
         ' isLoggingOff guard keeps the second call from doing anything.
         If HostApplication IsNot Nothing Then
            AddHandler CType(HostApplication, ActApplication).BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff
            AddHandler CType(HostApplication, ActApplication).AfterLogoff, AddressOf Me.HostApplicationBeforeLogoff
            AddHandler CType(HostApplication, ActApplication).UIClosing, AddressOf Me.HostApplicationUIClosing
            AddHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon
         Else
            LoadPreferences(Me)
         End If

         ' The year and month lists are filled after the schedule exists.
         FillYearList()  ' POPULATE YEAR LIST.
         FillMonthList()  ' POPULATE MONTH LIST.

         Try
            ' The last argument is True only when a host application is present. If the saved
            ' layout cannot be loaded, the command manager is reset to its component defaults, so
            ' the toolbar still works.
            Gallanex.Common.GridEx.ToolbarFunctions.ToolbarLoadLayout(PreferencesCVP.xmlFileNameToolbarLayout, String.Empty, UiCommandManager1, IIf(Me.HostApplication Is Nothing, False, True))
         Catch ex As Exception
            UiCommandManager1.ResetComponentSettings()
            LogError.Write(ex, "usrViewTaskListPlus:New:ToolbarLoadLayouts")
         End Try

         ' Saving Layout here so layout will always be available for whenever user need to open layout factoy for default settings.
         Try
            GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & PreferencesCVP.xmlFileNameBaseLayoutFactory, usrViewTaskList.usrGridEXActivities.GridExActivities)
         Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:New:GridExSaveLayouts")
         End Try

         ' CHECKING FOR CALENDAR OPTIONS.
         Me.EntityViewMode = Me.EntityViewMode
         Me.EntityTabMode = Me.EntityTabMode

      Catch ex As Exception
         LogError.Write(ex, "UsrViewCalendar:New")
      End Try

   End Sub

   ''' <summary>
   ''' The DatesChanged handler is detached while the first date range row is selected and the
   ''' calendar refreshed, so those changes do not reach schedule1_DatesChanged. It is attached
   ''' again afterwards.
   ''' </summary>
   Public Sub RefreshFirstTime()

      Try

         RemoveHandler Schedule1.DatesChanged, AddressOf schedule1_DatesChanged

         Dim sCurrentUserName As String = String.Empty

         If sCurrentUserName <> String.Empty Then
            If GridEX_DateRange.RowCount > 0 Then
               GridEX_DateRange.Row = IIf(sCurrentUserName = String.Empty, 0, sCurrentUserName)
            End If
         Else
            ' When the date range grid has rows, row 0 is selected before the refresh. When it is
            ' empty, the selection is left alone.
            If GridEX_DateRange.RowCount > 0 Then
               GridEX_DateRange.Row = 0
            End If
         End If
         RefreshCalendar()

         AddHandler Schedule1.DatesChanged, AddressOf schedule1_DatesChanged

      Catch ex As Exception
         LogError.Write(ex, "usrViewGeneric_Load")
      End Try
   End Sub

#End Region

#Region " Load And Unload events "

   ''' <summary>
   ''' Shows today as a single-day selection when the control first loads.
   ''' </summary>
   Private Sub MyBase_Load() Handles MyBase.Load
      Schedule1.SelectedDays = New DateRange(Today, Today)
   End Sub

#End Region

#Region " Private Methods "

   ''' <summary>
   ''' Removing first means calling this more than once still leaves exactly one AfterLogon
   ''' subscription. The refresh menu entry is looked up in the host's connected menus by its
   ''' command URI.
   ''' </summary>
   Private Sub AddHandlersForHost()
      RemoveHandlersForHost()
      If Not HostApplication Is Nothing Then

         AddHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon

         Me.ACTRefreshMenu = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")

      End If
   End Sub

   ''' <summary>
   ''' Removal happens only with a host, because the cast to ActApplication needs one.
   ''' </summary>
   Private Sub RemoveHandlersForHost()
      If Not HostApplication Is Nothing Then
         RemoveHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon
      End If
   End Sub

#Region "Activity Events "

   ''' <summary>
   ''' The refresh happens only when the host's current view is the calendar view and a refresh is
   ''' pending. Any other view leaves the flag set for later. With no host there is no view to
   ''' check, so it refreshes at once.
   ''' </summary>
   Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As EventArgs)
      If Not HostApplication Is Nothing Then
         ' This wil prevent refresh when the view is setup and not seen.
         Select Case HostApplication.CurrentViewName
            Case Is = "Act.UI.ICalendarView"
               If NeedToRefreshCalendarViewPlus Then
                  NeedToRefreshCalendarViewPlus = False
                  Me.RefreshCalendar()
               End If
            Case Else
         End Select
      Else
         Me.RefreshCalendar()
      End If
   End Sub

   ''' <summary>
   ''' Detaching first keeps repeated logons from subscribing twice to the same activity events.
   ''' Each delegate type matches its framework event's signature. The sub-entity save event is
   ''' static on the edit form class, so it is shared by every instance.
   ''' </summary>
   Private Sub AddHostAppplicationHandlers()
      RemoveHostAppplicationHandlers()
      AddHandler HostFramework.Activities.CreateActivityComplete, New Act.Framework.Activities.ActivityManager.ActivityChangeDelegate(AddressOf ActivityCreateComplete)
      AddHandler HostFramework.Activities.UpdateActivityComplete, New Act.Framework.Activities.ActivityManager.ActivityChangeDelegate(AddressOf ActivityUpdateComplete)
      AddHandler HostFramework.Activities.DeleteActivityComplete, New Act.Framework.Activities.ActivityManager.ActivityDeleteDelegate(AddressOf ActivityDeleteComplete)
      AddHandler HostFramework.Activities.ActivityCleared, New Act.Framework.Activities.ActivityManager.ClearActivityDelegate(AddressOf ActivityCleared)
      AddHandler HostFramework.Activities.ActivityUncleared, New Act.Framework.Activities.ActivityManager.ClearActivityDelegate(AddressOf ActivityUnCleared)
      AddHandler HostFramework.Activities.BatchActivityInsertComplete, New Act.Framework.Activities.ActivityManager.BatchActivityInsertDelegate(AddressOf ActivityBatchInsertComplete)
      AddHandler HostFramework.Activities.BatchActivityDeleteComplete, New Act.Framework.Activities.ActivityManager.BatchActivityDeleteDelegate(AddressOf ActivityBatchDeleteComplete)
      AddHandler HostFramework.Activities.BatchRescheduleComplete, New Act.Framework.Activities.ActivityManager.BatchActivityRescheduleDelegate(AddressOf ActivityBatchRescheduleComplete)
      AddHandler HostFramework.Activities.CustomActivityAdded, New Act.Framework.Activities.ActivityManager.CustomActivityTypeAddedDelegate(AddressOf CustomActivityAdded)
      AddHandler HostFramework.Activities.CustomActivityChanged, New Act.Framework.Activities.ActivityManager.CustomActivityTypeChangedDelegate(AddressOf CustomActivityChanged)
      AddHandler HostFramework.Activities.CustomActivityRemoved, New Act.Framework.Activities.ActivityManager.CustomActivityTypeRemovedDelegate(AddressOf CustomActivityRemoved)
      AddHandler HostFramework.Activities.ActivityPriorityUpdated, New Act.Framework.Activities.ActivityManager.ActivityPriorityUpdateDelegate(AddressOf ActivityPriorityUpdated)
      AddHandler Gallanex.Common.Classes.frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf Me.RefreshCalendarCustomSubEntity
   End Sub

   ''' <summary>
   ''' Removal is skipped when the framework is not logged on. RemoveHandler with AddressOf builds a
   ''' delegate equal to the one added, so the matching subscription is removed.
   ''' </summary>
   Private Sub RemoveHostAppplicationHandlers()
      If HostFramework.IsLoggedOn Then
         RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ActivityCreateComplete
         RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ActivityUpdateComplete
         RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ActivityDeleteComplete
         RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
         RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared
         RemoveHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ActivityBatchInsertComplete
         RemoveHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ActivityBatchDeleteComplete
         RemoveHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ActivityBatchRescheduleComplete
         RemoveHandler HostFramework.Activities.CustomActivityAdded, AddressOf Me.CustomActivityAdded
         RemoveHandler HostFramework.Activities.CustomActivityChanged, AddressOf Me.CustomActivityChanged
         RemoveHandler HostFramework.Activities.CustomActivityRemoved, AddressOf Me.CustomActivityRemoved
         RemoveHandler HostFramework.Activities.ActivityPriorityUpdated, AddressOf ActivityPriorityUpdated
         RemoveHandler Classes.frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf Me.RefreshCalendarCustomSubEntity
      End If
   End Sub
#End Region

#Region " Host Application Events "

   ''' <summary>
   ''' Public overload for callers that have no event arguments; it runs the same logon path with
   ''' Nothing for both.
   ''' </summary>
   Public Sub HostApplicationAfterLogon()
      HostApplicationAfterLogon(Nothing, Nothing)
   End Sub

   ''' <summary>
   ''' The order matters: preferences load before the selectors bind, and both happen before any
   ''' refresh. The calendar refreshes only when the host shows the calendar view right now.
   ''' Activity events are wired last, so none arrive before the data is ready.
   ''' </summary>
   Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)

      LoadPreferences(Me)
      BindSelectorsAll()

      If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
         RefreshCalendar()
      End If

      AddHostAppplicationHandlers()

      ' In case of preferece change we acan update without havinf to resave.
      RemoveHandler CType(HostApplication, ActApplication).BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff
      ' Every host handler is removed and then added again, so each event has exactly one
      ' subscription however many times logon happens.
      RemoveHandler CType(HostApplication, ActApplication).AfterLogoff, AddressOf Me.HostApplicationBeforeLogoff
      RemoveHandler CType(HostApplication, ActApplication).UIClosing, AddressOf Me.HostApplicationUIClosing
      RemoveHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon
      AddHandler CType(HostApplication, ActApplication).BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff
      AddHandler CType(HostApplication, ActApplication).AfterLogoff, AddressOf Me.HostApplicationBeforeLogoff
      AddHandler CType(HostApplication, ActApplication).UIClosing, AddressOf Me.HostApplicationUIClosing
      AddHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon

   End Sub

   ''' <summary>
   ''' isLoggingOff makes this run once, even though BeforeLogoff, AfterLogoff and UIClosing can all
   ''' arrive. Preferences are saved before any control is disposed, because saving reads their
   ''' current state. All handlers are detached next, so no event reaches a disposed control.
   ''' </summary>
   Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
      ' Used to clear Entity info and remove all handlers.
      If isLoggingOff = False Then
         SavePreferences()
         RemoveHandlersForHost()
         RemoveHandlersToolbar()
         RemoveHostAppplicationHandlers()
         removehandlerGridEX_DateRange()

         ' Clean Up.
         RemoveHandler CType(HostApplication, ActApplication).BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff
         RemoveHandler CType(HostApplication, ActApplication).AfterLogoff, AddressOf Me.HostApplicationBeforeLogoff
         RemoveHandler CType(HostApplication, ActApplication).UIClosing, AddressOf Me.HostApplicationUIClosing
         RemoveHandler CType(HostApplication, ActApplication).AfterLogon, AddressOf Me.HostApplicationAfterLogon

         ' The task list's entity managers are cleared before it is disposed, so it no longer
         ' refers to them.
         usrViewTaskList.EntityManagerExtended = Nothing
         usrViewTaskList.EntityManagerProject = Nothing
         usrViewTaskList.EntityManagerRelation = Nothing

         EntityManagerProject = Nothing
         EntityManagerExtended = Nothing
         usrGridExSchedule.Dispose()
         usrViewTaskList.Dispose()
         Schedule1.Dispose()
         ScheduleDayView.Dispose()
         If Not Timeline Is Nothing Then
            Timeline.Dispose()
         End If
         BaseTeamCommand.Dispose()
         ' Setting the fields to Nothing after Dispose lets the Timeline check and any later null
         ' checks see that the controls are gone.
         usrGridExSchedule = Nothing
         usrViewTaskList = Nothing
         Schedule1 = Nothing
         ScheduleDayView = Nothing
         Timeline = Nothing
         BaseTeamCommand = Nothing
         isLoggingOff = True

      End If

   End Sub

   ''' <summary>
   ''' A lighter path than logoff: it detaches activity events and saves preferences but disposes
   ''' nothing. Setting isLoggingOff here also stops a later logoff from saving or tearing down
   ''' again.
   ''' </summary>
   Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
      If isLoggingOff = False Then
         RemoveHostAppplicationHandlers()
         SavePreferences()
         isLoggingOff = True
      End If
   End Sub

   Public Sub SetDefaultView()
   End Sub

   ''' <summary>
   ''' Toggles between the schedule and the timeline, then refreshes so the newly shown view gets
   ''' data.
   ''' </summary>
   Public Sub swapViewMode()
      If ViewModeCurrent = ViewMode.Schedule Then
         setViewMode(ViewMode.Timeline)
      Else
         setViewMode(ViewMode.Schedule)
      End If
      RefreshCalendar()
   End Sub

   ''' <summary>
   ''' ViewModeCurrent is stored before the panels change, so swapViewMode reads the new mode. Each
   ''' branch sets the menu and button text to name the other mode, which is what the button
   ''' switches to.
   ''' </summary>
   Public Sub setViewMode(ByVal ViewMode As ViewMode)
      ViewModeCurrent = ViewMode
      Select Case ViewModeCurrent
         Case ViewMode.Schedule
            ' Toggling the wrong sequence will generate an error.
            UiPanelGroupSideBar.Closed = False
            uiPanelSchedule.Closed = False
            uiPanelSchedule.DockStyle = PanelDockStyle.Right
            uiPanelTimeLine.Closed = True
            uiPanelTimeLine.DockStyle = PanelDockStyle.Left
            mnuViewMode.Text = "Timeline "
            mnuViewMode.ImageKey = "TimeLine.bmp"
            uiBtnViewMode.Text = "View as Timeline"
            ' The date carries over: the schedule opens at the timeline's first date if a timeline
            ' exists, and at today otherwise.
            If Not Timeline Is Nothing Then
               Schedule1.Date = Timeline.FirstDate.Date
            Else
               Schedule1.Date = Now.Date
            End If
         Case ViewMode.Timeline
            ' The timeline is built only the first time it is needed. Preferences are loaded again
            ' right after, so the new control picks them up.
            If Timeline Is Nothing Then
               'GET Activities from all user only if ViewModeCurrent = ViewMode.Timeline.
               Timeline = New usrTimeLine(HostApplication, HostFramework, Me)
               uiPanelTimeLineContainer.Controls.Add(Timeline)
               Timeline.Dock = System.Windows.Forms.DockStyle.Fill
               Timeline.BringToFront()
               LoadPreferences(Me)
            End If
            UiPanelGroupSideBar.Closed = True
            uiPanelSchedule.Closed = True
            uiPanelSchedule.DockStyle = PanelDockStyle.Left
            uiPanelTimeLine.Closed = False
            uiPanelTimeLine.DockStyle = PanelDockStyle.Right
            mnuViewMode.Text = "Schedule"
            mnuViewMode.ImageKey = "Schedule.bmp"
            uiBtnViewMode.Text = "View as Schedule"
            ' The timeline starts at the schedule's current date, mirroring the date carried the
            ' other way in the schedule branch.
            Timeline.SetFirstDate(Schedule1.Date)
            If HostApplication IsNot Nothing Then
               ' Copies the host calendar's day, work week, week or month mode into the schedule
               ' mode. Any other host mode leaves the schedule mode unchanged.
               Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode
                  Case CalendarViewMode.DayView
                     setScheduleMode(ScheduleMode.DayView, True)
                  Case CalendarViewMode.WorkWeek
                     setScheduleMode(ScheduleMode.WorkWeek, True)
                  Case CalendarViewMode.WeekView
                     setScheduleMode(ScheduleMode.WeekView, True)
                  Case CalendarViewMode.MonthView
                     setScheduleMode(ScheduleMode.MonthView, True)
               End Select
            End If
      End Select
   End Sub

   Private Sub SetVisualStyleManager()

      Try

      Catch ex As Exception

      End Try

   End Sub

#End Region

#End Region

End Class

#End Region
