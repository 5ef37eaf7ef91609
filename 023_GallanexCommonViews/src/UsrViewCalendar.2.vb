' Builds a calendar view for the Act host application and ties it to the host's logon, logoff and
' activity events. The constructor loads preferences and creates the child controls: two Janus
' schedules, a task grid, a notes panel and a mini calendar. It then calls the logon handler
' directly, which loads preferences, binds selectors, refreshes and subscribes to activity
' changes. Logoff saves preferences, unhooks events and disposes the child controls, guarded by
' isLoggingOff so the teardown runs only once. setViewMode swaps between the schedule panel and a
' timeline that is created on first use, and ViewModeCurrent records which one is showing.
Imports System.Data.OleDb
Imports Act.Shared
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Images
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.DocEngine.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports System.Data
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent must run first so the designer panels exist before child controls are
    ''' added to them, and the host fields must be set before AddHandlersForHost reads
    ''' HostApplication.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, _
            ByVal HostFramework As Act.Framework.ActFramework,
            ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
            ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
            ByVal ScheduleMode As ScheduleMode, _
            ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, _
            ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)


        InitializeComponent()

        'pointers
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.ApplicationMode = ApplicationMode
        Me.HostApplicationType = HostApplicationType

        AddHandlersForHost()

        ' isToolkitInstalled becomes False only when none of the three plugin files exists, and
        ' any one of them being present makes it True; plain And evaluates all three checks.
        If System.IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v12.dll") = False And _
           System.IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Tables.v12.dll") = False And _
           System.IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.TablesRuntime.v12.dll") = False Then
            isToolkitInstalled = False
        Else
            isToolkitInstalled = True
        End If


        ' A failure here is only logged, and construction goes on; code below reads
        ' PreferencesCVP, so it depends on this object having been created.
        Try
            'Preferences object 
            PreferencesCVP = New Preferences_Calendar(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase.ToString)
        Catch ex As Exception
            LogError.Write(ex, "New:NewPreferences")
        End Try
        Try
            ' The toolkit preferences are built against the same workgroup and database, and the
            ' calendar preferences then take their SharedPreferences, so both objects read and
            ' write one shared set.
            Preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
            Preferences.CurrentDatabaseName = Me.HostFramework.CurrentDatabase

            PreferencesCVP.SharedPreferences = Preferences.SharedPreferences

            AvailViewsDataTable = Preferences.LoadModulesDataSet(Me.HostFramework)


            ' Null cells are filled in here so later readers of these columns need no DBNull
            ' checks: the display name falls back to the table name, the flags to False and the
            ' calendar text fields to an empty string. For example, a row with ViewCustomTableName
            ' "Jobs" and a null display name ends up showing "Jobs".
            For Each row As DataRow In AvailViewsDataTable
                If (row("ViewCustomTableDisplayName") Is DBNull.Value) Then row("ViewCustomTableDisplayName") = row("ViewCustomTableName")
                If (row("MultiMonitor") Is DBNull.Value) Then row("MultiMonitor") = False
                If (row("CalendarSwitch") Is DBNull.Value) Then row("CalendarSwitch") = False
                If (row("CalendarDataEntryForm") Is DBNull.Value) Then row("CalendarDataEntryForm") = String.Empty
                If (row("CalendarStartDate") Is DBNull.Value) Then row("CalendarStartDate") = String.Empty
                If (row("CalendarEndDate") Is DBNull.Value) Then row("CalendarEndDate") = String.Empty
                If (row("CalendarDescription") Is DBNull.Value) Then row("CalendarDescription") = String.Empty
            Next

        Catch ex As Exception
            LogError.Write(ex, "New:NewPreferencesDIT")
        End Try

        ' The order matters: Schedule1 must exist before calendar1 is pointed at it and before
        ' setViewMode runs, because setViewMode writes Schedule1.Date.
        Try

            'new schedule control
            Schedule1 = New Janus.Windows.Schedule.Schedule
            Schedule1.Name = "Schedule1"
            ' Both schedules get the same defaults; Schedule1 then takes the mode passed to the
            ' constructor, while the second one is fixed to a single-day view.
            SetScheduleDefault(Schedule1)
            Schedule1.View = ScheduleMode
            Dim bDayView As Boolean = False
            uiPanelScheduleContainer.Controls.Add(Schedule1)
            Schedule1.Dock = DockStyle.Fill
            Schedule1.BringToFront()


            'New schedule control
            ScheduleDayView = New Janus.Windows.Schedule.Schedule
            ScheduleDayView.Name = "ScheduleDayView"
            SetScheduleDefault(ScheduleDayView)
            uiPanelDayViewContainer.Controls.Add(ScheduleDayView)
            uiPanelDayView.Closed = False
            ScheduleDayView.View = Janus.Windows.Schedule.ScheduleView.Day
            ScheduleDayView.Dock = DockStyle.Fill
            ScheduleDayView.BringToFront()


            'Create a new GRIDEX control
            Me.usrGridExSchedule = New usrGridExSchedule(Me.HostApplication, Me.HostFramework, Me)

            ' The task list is a generic entity view bound to the Activity table and shares the
            ' toolkit preferences; its filter panels are hidden so only the grid shows.
            usrViewTaskList = New usrViewGeneric(Me.HostApplication, Me.HostFramework, Nothing, GallanexEnumorators.EntityViewMode.AllTabs, GallanexEnumorators.EntityTabMode.Details _
                                               , GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.Activity, "Activity", Preferences, True, String.Empty, String.Empty, String.Empty, Me.HostApplicationType, Me.ApplicationMode)
            usrViewTaskList.ShowFilterPanels(False)
            usrViewTaskList.SetCurrentDateRange("1")
            usrViewTaskList.SetFilterPanel("FALSE")
            usrViewTaskList.Dock = DockStyle.Fill
            uiPanelGridExTasksContainer.Dock = DockStyle.Fill

            uiPanelGridExTasksContainer.Controls.Add(usrViewTaskList)
            usrViewTaskList.Dock = DockStyle.Fill

            'Create a new PowerNotes control
            Me.usrPowerNotes = New usrPowerNotes(Me.HostApplication, Me.HostFramework, Me, PreferencesCVP, ApplicationMode)
            uiPanelPowerNotesContainer.Controls.Add(Me.usrPowerNotes)
            Me.usrPowerNotes.Dock = DockStyle.Fill


            'Direct the calendar user control to the correct Schedule Control for all calendar operations.
            calendar1.Schedule = Schedule1
            calendar1.SelectionStyle = Janus.Windows.Schedule.CalendarSelectionStyle.Interval

            ' This has its own empty catch so a failure in switching the view mode does not stop
            ' the host wiring and layout loading below.
            Try

                setViewMode(ViewMode.Schedule)
            Catch ex As Exception

            End Try


            ' When hosted, the lifecycle handlers are attached and the logon handler is called at
            ' once so preferences load and the view refreshes even when the user is already logged
            ' on. AfterLogoff goes to the same handler as BeforeLogoff, and the isLoggingOff guard
            ' turns the second call into a no-op. Without a host only the preferences are loaded.
            If Not Me.HostApplication Is Nothing Then
                AddHandler CType(HostApplication, Act.UI.ActApplication).BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                AddHandler CType(HostApplication, Act.UI.ActApplication).AfterLogoff, AddressOf HostApplicationBeforeLogoff
                AddHandler CType(HostApplication, Act.UI.ActApplication).UIClosing, AddressOf HostApplicationUIClosing
                AddHandler CType(HostApplication, Act.UI.ActApplication).AfterLogon, AddressOf HostApplicationAfterLogon
                HostApplicationAfterLogon(Nothing, Nothing)
            Else

                LoadPreferences(Me)
            End If

            FillYearList()
            FillMonthList()

            Try
                ' The toolbar layout comes from the calendar's XML layout file, and the last
                ' argument is True only when running inside the host. If loading fails, the
                ' command manager is reset to its default settings so the toolbar is still usable.
                ToolbarFunctions.ToolbarLoadLayout(PreferencesCVP.xmlFileNameToolbarLayout, String.Empty, UiCommandManager1, IIf(Me.HostApplication Is Nothing, False, True))

            Catch ex As Exception
                UiCommandManager1.ResetComponentSettings()
                LogError.Write(ex, "New:ToolbarLoadLayouts")
            End Try

            'GridEx Layout
            Try
                ' The task grid's current layout is written to the factory base layout path in the
                ' calendar preference folder.
                Call GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & PreferencesCVP.xmlFileNameBaseLayoutFactory, usrViewTaskList.GetGridExControl, ApplicationMode)
            Catch ex As Exception
                LogError.Write(ex, "UsrViewTaskList:New:GridExSaveLayouts")
            End Try

            ' Assigning each property to itself runs its setter again now that the child controls
            ' exist.
            Me.EntityViewMode = Me.EntityViewMode
            Me.EntityTabMode = Me.EntityTabMode

            'If the schedule hasn't raised the Dates Changed event then we have to do that (used for refreshing the sideview with the mini calendar selected dates)
            AddHandler Schedule1.DatesChanged, AddressOf schedules_DatesChanged

            'If you need to disable any option change that here like visiblity 

            If Computer.isMobile() Then
                ' On a mobile computer the filter panels, the calendar header and the preferences
                ' group are hidden.
                usrViewTaskList.ShowFilterPanels(False)
                pnlCalendarHeader.Visible = False
                UiPanelGroupPreferences.Visible = False
            End If
        Catch ex As Exception
            ' Any failure in the main block is logged and construction stops there, which can
            ' leave later child controls uncreated.
            LogError.Write(ex, "UsrViewCalendar:New")
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Runs after construction and selects today as the only selected day in the main schedule.
    ''' </summary>
    Private Sub MyBase_Load() Handles MyBase.Load
        Schedule1.SelectedDays = New Janus.Windows.Schedule.DateRange(Date.Today, Date.Today)
    End Sub

    ''' <summary>
    ''' Removes the handler before adding it so repeated calls leave a single AfterLogon
    ''' subscription. It also keeps the host's View Refresh menu control, looked up by its command
    ''' key in the connected menus bar.
    ''' </summary>
    Private Sub AddHandlersForHost()
        RemoveHandlersForHost()
        If Not HostApplication Is Nothing Then
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            ACTRefreshMenu = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
        End If
    End Sub

    Private Sub RemoveHandlersForHost()
        ' In VB, RemoveHandler for a delegate that is not subscribed does nothing, so this can be
        ' called before any add.
        If Not HostApplication Is Nothing Then RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
    End Sub

    ''' <summary>
    ''' When hosted, the refresh is deferred: it happens only when the host switches to the calendar
    ''' view while NeedToRefreshCalendarViewPlus is set, and the flag is cleared first so each
    ''' request triggers one refresh. With no host it refreshes on every call.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not HostApplication Is Nothing Then
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.ICalendarView"
                    If NeedToRefreshCalendarViewPlus Then
                        NeedToRefreshCalendarViewPlus = False
                        RefreshCalendar()
                    End If
            End Select
        Else
            RefreshCalendar()
        End If
    End Sub

    ''' <summary>
    ''' Maps a host layout name to a schedule mode, but only while the calendar view is current; the
    ''' view name is compared without regard to case. For example, "Work Week" gives WorkWeek and
    ''' "Today" jumps to today, while unknown names are ignored. Errors, including those from a
    ''' missing host, are logged.
    ''' </summary>
    Private Sub ChangeLayoutInView(ByVal layoutFileName As String)
        Try
            If HostApplication.CurrentViewName.ToUpper() = "Act.UI.ICalendarView".ToUpper() Then
                Select Case layoutFileName
                    Case "Daily"
                        setScheduleMode(ScheduleMode.DayView, True)
                    Case "Work Week"
                        setScheduleMode(ScheduleMode.WorkWeek, True)
                    Case "Week"
                        setScheduleMode(ScheduleMode.WeekView, True)
                    Case "Month"
                        setScheduleMode(ScheduleMode.MonthView, True)
                    Case "Today"
                        GoToToday()
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChangeLayoutInGridEx")
        End Try
    End Sub

    ''' <summary>
    ''' Subscribes to the framework's activity events, the static save event of the sub-entity edit
    ''' form and the day view's selection change. Removing them first keeps repeated logons from
    ''' stacking duplicate handlers.
    ''' </summary>
    Private Sub AddHostAppplicationHandlers()
        RemoveHostAppplicationHandlers()
        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ActivityCreateComplete
        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ActivityUpdateComplete
        AddHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ActivityDeleteComplete
        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        AddHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared
        AddHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ActivityBatchInsertComplete
        AddHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ActivityBatchDeleteComplete
        AddHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ActivityBatchRescheduleComplete
        AddHandler HostFramework.Activities.CustomActivityAdded, AddressOf CustomActivityAdded
        AddHandler HostFramework.Activities.CustomActivityChanged, AddressOf CustomActivityChanged
        AddHandler HostFramework.Activities.CustomActivityRemoved, AddressOf CustomActivityRemoved
        AddHandler HostFramework.Activities.ActivityPriorityUpdated, AddressOf ActivityPriorityUpdated
        AddHandler Gallanex.Common.Classes.frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf RefreshCalendarCustomSubEntity
        AddHandler ScheduleDayView.SelectedDaysChanged, AddressOf ScheduleDayView_SelectedDaysChanged
    End Sub

    Private Sub RemoveHostAppplicationHandlers()
        ' The handlers are removed only while the framework reports a logged-on session; otherwise
        ' the call leaves everything as it is.
        If HostFramework.IsLoggedOn Then
            RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ActivityCreateComplete
            RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ActivityUpdateComplete
            RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ActivityDeleteComplete
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
            RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared
            RemoveHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ActivityBatchInsertComplete
            RemoveHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ActivityBatchDeleteComplete
            RemoveHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ActivityBatchRescheduleComplete
            RemoveHandler HostFramework.Activities.CustomActivityAdded, AddressOf CustomActivityAdded
            RemoveHandler HostFramework.Activities.CustomActivityChanged, AddressOf CustomActivityChanged
            RemoveHandler HostFramework.Activities.CustomActivityRemoved, AddressOf CustomActivityRemoved
            RemoveHandler HostFramework.Activities.ActivityPriorityUpdated, AddressOf ActivityPriorityUpdated
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf RefreshCalendarCustomSubEntity
            RemoveHandler ScheduleDayView.SelectedDaysChanged, AddressOf ScheduleDayView_SelectedDaysChanged
        End If
    End Sub

    ''' <summary>
    ''' Public entry point so other code can run the same logon handling without event arguments.
    ''' </summary>
    Public Sub HostApplicationAfterLogon()
        HostApplicationAfterLogon(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Preferences load before the selectors are bound and before the refresh, which only happens
    ''' when the host is on the calendar view. Each lifecycle handler is removed and then added
    ''' again, so that every logon leaves exactly one subscription per event.
    ''' </summary>
    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        LoadPreferences(Me)
        BindSelectorsAll()
        If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then RefreshCalendar()
        AddHostAppplicationHandlers()
        RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
    End Sub

    ''' <summary>
    ''' Runs at most once, because isLoggingOff is set at the end and the same handler also receives
    ''' AfterLogoff. Preferences are saved before the controls are disposed. Afterwards the child
    ''' control fields are Nothing, so callers must not use them.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not isLoggingOff Then
            SavePreferences()
            RemoveHandlersForHost()
            RemoveHostAppplicationHandlers()
            removehandlerGridEX_DateRange()
            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            EntityManagerProject = Nothing
            EntityManagerExtended = Nothing
            Me.usrGridExSchedule.Dispose()
            usrViewTaskList.Dispose()
            Schedule1.Dispose()
            ScheduleDayView.Dispose()
            ' The timeline exists only if timeline mode was ever shown, because it is created on
            ' first use.
            If Not Timeline Is Nothing Then Timeline.Dispose()
            BaseTeamCommand.Dispose()
            Me.usrGridExSchedule = Nothing
            usrViewTaskList = Nothing
            Schedule1 = Nothing
            ScheduleDayView = Nothing
            Timeline = Nothing
            BaseTeamCommand = Nothing
            isLoggingOff = True
        End If
    End Sub

    ''' <summary>
    ''' On closing, activity events are unhooked and preferences saved without disposing the
    ''' controls. The shared flag is set so a later BeforeLogoff skips its teardown.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not isLoggingOff Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True
        End If
    End Sub

    Public Sub SetDefaultView()
    End Sub

    ''' <summary>
    ''' Toggles between schedule and timeline mode and then refreshes so the newly shown view gets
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
    ''' In schedule mode the side bar and schedule panel open to fill the space and the timeline
    ''' closes; the menu and button text then offer the other mode. In timeline mode the reverse
    ''' happens, and the timeline is created if it does not exist yet.
    ''' </summary>
    Public Sub setViewMode(ByVal ViewMode As ViewMode)
        ViewModeCurrent = ViewMode
        Select Case ViewModeCurrent
            Case ViewMode.Schedule
                UiPanelGroupSideBar.Closed = False
                uiPanelSchedule.Closed = False
                uiPanelSchedule.DockStyle = PanelDockStyle.Fill
                uiPanelTimeLine.Closed = True
                uiPanelTimeLine.DockStyle = PanelDockStyle.Top
                mnuViewMode.Text = "Timeline "
                mnuViewMode.ImageKey = "TimeLine.bmp"
                uiBtnViewMode.Text = "View as Timeline"
                ' Going back to the schedule keeps the position: the schedule date is taken from
                ' the timeline's first date, and if there is no timeline it is set to today.
                If Not Timeline Is Nothing Then
                    Schedule1.Date = Timeline.FirstDate.Date
                Else
                    Schedule1.Date = Now.Date
                End If
            Case ViewMode.Timeline
                ' Created only once. Preferences are reloaded after it is created so the new
                ' timeline picks up its saved settings.
                If Timeline Is Nothing Then
                    Timeline = New usrTimeLine(HostApplication, HostFramework, Me)
                    uiPanelTimeLineContainer.Controls.Add(Timeline)
                    Timeline.Dock = DockStyle.Fill
                    Timeline.BringToFront()
                    LoadPreferences(Me)
                End If
                UiPanelGroupSideBar.Closed = True
                uiPanelSchedule.Closed = True
                uiPanelSchedule.DockStyle = PanelDockStyle.Top
                uiPanelTimeLine.Closed = False
                uiPanelTimeLine.DockStyle = PanelDockStyle.Fill
                mnuViewMode.Text = "Schedule"
                mnuViewMode.ImageKey = "Schedule.bmp"
                uiBtnViewMode.Text = "View as Schedule"
                ' The timeline starts at the schedule's current date; for example, a schedule
                ' showing the 10th opens the timeline with the 10th as its first date.
                Timeline.SetFirstDate(Schedule1.Date)
                ' In timeline mode the schedule mode follows the host's calendar view mode; any
                ' other host mode, or no host, leaves it as it is.
                If HostApplication IsNot Nothing Then
                    Select Case HostApplication.UIActivityManager.GetCalendarView().ViewMode
                        Case Act.UI.CalendarViewMode.Daily
                            setScheduleMode(ScheduleMode.DayView, True)
                        Case Act.UI.CalendarViewMode.WorkWeek
                            setScheduleMode(ScheduleMode.WorkWeek, True)
                        Case Act.UI.CalendarViewMode.Weekly
                            setScheduleMode(ScheduleMode.WeekView, True)
                        Case Act.UI.CalendarViewMode.Monthly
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

#Region "Variables"

    ''' <summary>
    ''' ViewModeCurrent holds one of these values, and swapViewMode flips between them.
    ''' </summary>
    Public Enum ViewMode
        Schedule
        Timeline
    End Enum

    ''' <summary>
    ''' The display granularity that the constructor, setScheduleMode and the host layout mapping
    ''' pass to the main schedule.
    ''' </summary>
    Public Enum ScheduleMode
        WorkWeek
        DayView
        MonthView
        WeekView
    End Enum

    Private mygrid As Janus.Windows.GridEX.GridEX = New Janus.Windows.GridEX.GridEX
    Private ThemeStatus As Boolean = False
    Private ThemeBackgroundColor As Color = Color.White
    Private ThemeForeGroundColor As Color = Color.Black
    Private ThemeListForeGroundColor As Color = Color.White

    Private ThemeOffBackColor As Color = Color.White
    Private ThemeOffForeColor As Color = Color.Black
    Private ThemeOFFListForeColor As Color = Color.White

    ''' <summary>
    ''' Starts at Schedule, which matches the setViewMode(ViewMode.Schedule) call in the
    ''' constructor.
    ''' </summary>
    Public ViewModeCurrent As ViewMode = ViewMode.Schedule
    Private _EntityViewMode As GallanexEnumorators.EntityViewMode = 3
    Private _EntityTabMode As GallanexEnumorators.EntityTabMode = 0
    Private BaseTeamCommand As New Janus.Windows.UI.CommandBars.UICommand
    Dim RTFTextBox As System.Windows.Forms.RichTextBox = New RichTextBox
    Private uiPanelGridExTasksIsVisible As Boolean = False

    Public GridEXVisibleColumnList As New ArrayList
    ''' <summary>
    ''' Set by other code when data changes while the calendar is not visible;
    ''' HostApplication_CurrentViewChanged clears it and refreshes.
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

    Public HourFormat As Integer = 0
    Public AryActivityIDs As New ArrayList()

    Public sContactsDisplayType As String = String.Empty
    Public sContactsDisplayOrder As String = "LASTNAME"
    Public lisOrganzer As Boolean = False
    Public sAccessorName As String = String.Empty
    Public lCompressBlankFields As Boolean = True
    Public sDividerCharacter As String = String.Empty
    Public lHideMyName As Boolean = False
    Public lEachFieldOnItsOwnLine As Boolean = False
    Public lFieldLabel As Boolean = True
    Public lFieldLabelLength As Integer = 3

    ''' <summary>
    ''' Rule sets for resources, colours, date ranges, priorities, types, users and calendar
    ''' options, each created empty and filled in elsewhere.
    ''' </summary>
    Public odsResouces As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsDateColors As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsColorsRules As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public oDSDateRange As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsPriorities As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsTypes As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsAvailUsers As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public oDSCalendarOptions As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public oDSCalendarFilters As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public oDSCalendarGoogle As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsTypesEditForms As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
    Public odsTypesProjects As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
#Region "Checks"

    ''' <summary>
    ''' Child controls created in the constructor and set back to Nothing, after disposal, when
    ''' logging off.
    ''' </summary>
    Public usrGridExSchedule As usrGridExSchedule = Nothing
    Public usrViewTaskList As usrViewGeneric = Nothing
    Public usrPowerNotes As usrPowerNotes = Nothing
    Private _ShowSuperToolTip As Boolean = True
    Public CalendarViewPlusISMinimized As Boolean = False

    ''' <summary>
    ''' Set by either the logoff handler or the closing handler, so the one that runs first does the
    ''' work and any later call skips it.
    ''' </summary>
    Private isLoggingOff As Boolean = False
    Private prevDate As Date = Date.MinValue

    ''' <summary>
    ''' This empty table is replaced in the constructor by the one loaded from the toolkit
    ''' preferences, after its null cells have been filled.
    ''' </summary>
    Public AvailViewsDataTable As ModuleOptions.AvailViewsDataTable = New ModuleOptions.AvailViewsDataTable

#Region ":: Labels / Inits"

    ''' <summary>
    ''' Backing field for isToolkitInstalled, which the constructor sets from whether the plugin
    ''' files are present.
    ''' </summary>
    Private _isToolkitInstalled As Boolean = False
    ''' <summary>
    ''' Initialised to the current date when the control is constructed.
    ''' </summary>
    Private _TimeLineLastDate As Date = Now.Date
    Private EntityDataMode As GallanexEnumorators.EntityDataMode = GallanexEnumorators.EntityDataMode.All
    Private columnWidth As Integer = 0
    Private collapsedGroupRows As New ArrayList()
#End Region

#End Region

#End Region

End Class
