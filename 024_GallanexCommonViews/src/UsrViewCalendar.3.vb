' Builds the calendar control's panes in the constructor: the schedule, the day view, the
' timeline, the task list, the grid schedule and the notes panel. It then ties the control's
' lifetime to the host's log-on, log-off and UI-closing events. Most properties here read or write
' the PreferencesCVP and PreferencesDIT stores that the constructor creates, keyed per database
' where the name includes HostFramework.CurrentDatabase. Control normally runs constructor, then
' HostApplicationAfterLogon (load preferences, bind, refresh, subscribe to activity events), then
' HostApplicationBeforeLogoff or HostApplicationUIClosing. The isLoggingOff flag lets only the
' first of those two tear-downs run.
#Region " Namespace "

Imports System.IO

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Calendar View Private ReadOnly Properties "

    ''' <summary>
    ''' Returns the end of the visible range, as a DateTime boxed in Object. The branches use
    ''' different bounds. Bold-dates mode and the timeline return the following midnight, an
    ''' exclusive end. The plain schedule branch returns 23:59:59 of the last shown day, an
    ''' inclusive end. For example, a selection ending on day D gives D+1 00:00:00 in bold mode and
    ''' D 23:59:59 otherwise.
    ''' </summary>
    Private ReadOnly Property VisibleEndDate() As Object
        Get

            ' Only the schedule mode looks at the bold-dates preference; any other mode falls
            ' through to the timeline branch.
            If ViewModeCurrent = ViewMode.Schedule Then
                If PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                    Return calendar1.DatesRange.End.AddDays(1)
                Else
                    ' An empty Dates collection means no day range is selected, so the single
                    ' current Date is used as both start and end.
                    If Me.Schedule1.Dates.Count = 0 Then
                        Return Me.Schedule1.Date.AddDays(1).AddSeconds(-1)
                    Else
                        Return Me.Schedule1.DateRange.End.AddDays(1).AddSeconds(-1)
                    End If
                End If
            Else
                ' Takes .Date first so any time part of LastDate is dropped before adding the day.
                Return Timeline1.LastDate.Date.AddDays(1)
            End If

        End Get
    End Property

#End Region

#Region " Calendar View Public Properties"

    Public ReadOnly Property ActivityTableName() As String
        Get

            ' Delegates to ACTData so the activity table name is resolved in one place.
            Return ACTData.GetTableName(ACTData.ACTTableName.Activity)
        End Get
    End Property

    Public Property EntityNameProject() As String
        Get

            ' Resolved fresh on each call, so a changed preference or a switched database takes
            ' effect at once.
            Dim sEntityNameProject As String = String.Empty

            ' The key is prefixed with the current database name, so each database keeps its own
            ' project table setting.
            sEntityNameProject = PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".Project.CustomTable")

            ' An unset preference becomes a fixed non-empty placeholder. Callers therefore never
            ' receive an empty entity name, even when no project table is configured.
            If sEntityNameProject = String.Empty Then sEntityNameProject = "Empty_EntityNameProject"

            Return sEntityNameProject
        End Get

        Set(ByVal Value As String)

            ' Stores the value exactly as given. At log-off this setter receives Nothing, which is
            ' written under the same per-database key.
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", Value)
        End Set
    End Property

#End Region

#Region " Calendar View Internal Properties "

    Friend Property EntityNameProjectDeductField() As String
        Get
            ' Per-database key with no default; an unset preference comes back as whatever the
            ' preferences store returns for a missing key.
            Return PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field")
        End Get

        Set(ByVal Value As String)

            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field", Value)
        End Set
    End Property

    ''' <summary>
    ''' Builds and caches the project sub-entity manager lazily, but only when the toolkit is
    ''' installed and the "Project.Switch" preference is "TRUE". With the switch off, the cache is
    ''' cleared, so switching it back on rebuilds the manager. If the toolkit is absent, the cached
    ''' value is returned untouched, which covers a manager assigned through the setter.
    ''' </summary>
    Friend Property EntityManagerProject() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If isToolkitInstalled Then

                If PreferencesCVP.GetValue("Project.Switch") = "TRUE" Then
                    If _EntityManagerProject Is Nothing Then
                        ' A missing descriptor leaves the cache Nothing, so the lookup is retried
                        ' on the next access instead of being remembered as a failure.
                        Dim DescriptorRelations As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityNameProject)
                        If Not DescriptorRelations Is Nothing Then _EntityManagerProject = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(DescriptorRelations)
                    End If
                Else
                    _EntityManagerProject = Nothing
                End If
            End If
            Return _EntityManagerProject
        End Get

        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _EntityManagerProject = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts from an embedded fallback image. It swaps in a .jpg named after the managed entity
    ''' when that file exists in the shared preference folder. The file is read again on every
    ''' access, and each access can trigger the lazy manager creation above.
    ''' </summary>
    Friend ReadOnly Property EntityManagerProjectBitmap() As Bitmap
        Get
            Dim bmpProject As Bitmap = Nothing
            bmpProject = Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")

            If Not EntityManagerProject Is Nothing Then
                Dim fqFilename As String = PreferencesDIT.PreferenceFolderShared & EntityManagerProject.ManagedEntity.Name & ".jpg"
                If File.Exists(fqFilename) Then
                    Dim fs As New FileStream(fqFilename, FileMode.Open)
                    Try
                        ' The image is copied into a new Bitmap before the stream closes, because
                        ' a GDI+ image loaded from a stream needs that stream to stay open for its
                        ' whole lifetime.
                        Using img As Image = Image.FromStream(fs)
                            bmpProject = New Bitmap(img)
                        End Using
                    Finally
                        ' Closes the file handle in Finally, so the .jpg is released even if the
                        ' image fails to decode.
                        If Not fs Is Nothing Then CType(fs, IDisposable).Dispose()
                    End Try
                End If
            End If

            Return bmpProject
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates and caches the relation manager, like the project manager. Unlike that one,
    ''' it has no toolkit or switch check, so it is attempted whenever the field is Nothing.
    ''' </summary>
    Friend Property EntityManagerRelations() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get

            If _EntityManagerRelations Is Nothing Then
                Dim DescriptorRelations As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                If Not DescriptorRelations Is Nothing Then _EntityManagerRelations = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(DescriptorRelations)
            End If
            Return _EntityManagerRelations
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _EntityManagerRelations = Value
        End Set
    End Property

#End Region

#Region " Calendar View Private Methods"

    ''' <summary>
    ''' Turns the divider preference into the text placed between joined fields. "(none)" gives a
    ''' single space; any other value is padded on both sides, so "-" becomes " - ".
    ''' </summary>
    Private Function GetDividerCharacter() As String

        Dim sDivider As String = PreferencesCVP.GetValue("Schedule.FieldDivider").ToString

        If sDivider = "(none)" Then
            sDivider = " "
        Else
            sDivider = " " & sDivider & " "
        End If

        GetDividerCharacter = sDivider
    End Function

#End Region

#Region " Calendar View Internal Properties"

    ''' <summary>
    ''' Defaults to 5 when the preference is unset. A stored value that is not numeric makes
    ''' Convert.ToInt32 throw FormatException.
    ''' </summary>
    Friend Property WorkWeekDaysCount() As Integer
        Get
            Dim iReturn As Integer = 5

            If PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount") = String.Empty Then
                iReturn = 5
            Else
                iReturn = Convert.ToInt32(PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount"))
            End If

            Return iReturn
        End Get
        Set(ByVal Value As Integer)

            ' Only 1 to 99 is persisted; for example 7 is stored as "7", while 0 or 100 is ignored
            ' without any error and the old value stays.
            If Value > 0 And Value < 100 Then
                PreferencesCVP.SetValue("Schedule.WorkWeek.DayCount", CStr(Value))
            End If
        End Set
    End Property

#End Region

#Region " Calendar View Constructor "

    ''' <summary>
    ''' The order matters. InitializeComponent creates the panels that the child controls are added
    ''' to. The host and framework are assigned before any handler wiring or preference path uses
    ''' them. Each risky block has its own Try, so a failure there is logged and construction goes
    ''' on.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal ScheduleMode As UsrViewCalendar.ScheduleMode)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode

        ' Also caches the host's refresh menu command when a host is present.
        AddHandlersForHost()

        ' The toolkit counts as installed if any one of the three plug-in assemblies exists under
        ' the Plugins folder; only when all three are missing is it treated as absent.
        If Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v4.dll") And Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Tables.v4.dll") And Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.TablesRuntime.v4.dll") Then
            isToolkitInstalled = False
        Else
            isToolkitInstalled = True
        End If

        Try
            ' The calendar preferences are scoped by personal folder, workgroup path and current
            ' database. If construction fails, the error is only logged and PreferencesCVP stays
            ' unset.
            PreferencesCVP = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase.ToString())
        Catch exPreferences As Exception
            LogError.Write(exPreferences, "New:NewPreferences")
        End Try

        Try
            PreferencesDIT = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString())
            PreferencesDIT.CurrentDatabaseName = Me.HostFramework.CurrentDatabase
            ' Loads the sub-entity definitions for the current database from the toolkit
            ' preferences.
            oDSSubEntities = PreferencesDIT.GetSubEntitiesDataSet(Me.HostFramework)
        Catch exPreferencesDIT As Exception
            LogError.Write(exPreferencesDIT, "New:NewPreferencesDIT")
        End Try

        Try
            ' The timeline and both schedules are created in code, added to their container
            ' panels, docked to fill and brought to front, so they cover any other content in
            ' those panels.
            Timeline1 = New Janus.Windows.TimeLine.TimeLine()
            SetTimeLineDefault(Timeline1)
            uiPanelTimeLineContainer.Controls.Add(Timeline1)
            Timeline1.Dock = DockStyle.Fill
            Timeline1.BringToFront()

            Schedule1 = New Janus.Windows.Schedule.Schedule()
            Schedule1.Name = "Schedule1"
            SetScheduleDefault(Schedule1)
            ' The main schedule takes the view passed by the caller, while ScheduleDayView is
            ' always a day view and its panel is opened.
            Schedule1.View = ScheduleMode
            uiPanelScheduleContainer.Controls.Add(Schedule1)
            Schedule1.Dock = DockStyle.Fill
            Schedule1.BringToFront()

            ScheduleDayView = New Janus.Windows.Schedule.Schedule()
            ScheduleDayView.Name = "ScheduleDayView"
            SetScheduleDefault(ScheduleDayView)
            uiPanelDayViewContainer.Controls.Add(ScheduleDayView)
            uiPanelDayView.Closed = False
            ScheduleDayView.View = ScheduleView.DayView
            ScheduleDayView.Dock = DockStyle.Fill
            ScheduleDayView.BringToFront()

            Me.usrGridExSchedule = New usrGridExSchedule(Me.HostApplication, Me.HostFramework, Me, Janus.Windows.GridEX.VisualStyle.Office2010)

            usrViewTaskList = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Activity_TaskList_View, GallanexEnumorators.EntityTabMode.Activity, String.Empty)
            uiPanelGridExTasksContainer.Controls.Add(usrViewTaskList)
            usrViewTaskList.Dock = DockStyle.Fill
            usrViewTaskList.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight

            ' Leaves exactly six activity columns visible in the embedded task list: cleared flag,
            ' type, occur time, time string, priority and scheduled-with. Every other column is
            ' hidden.
            For Each column As GridEXColumn In usrViewTaskList.usrGridEXActivities.GridExActivities.RootTable.Columns
                Select Case column.DataMember
                    Case "ACTIVITY IsCleared"
                        column.Visible = True
                    Case "ACTIVITY Type"
                        column.Visible = True
                    Case "ACTIVITY OccurTime"
                        column.Visible = True
                    Case "ACTIVITY TimeString"
                        column.Visible = True
                    Case "ACTIVITY Priority"
                        column.Visible = True
                    Case "ACTIVITY ScheduledWith"
                        column.Visible = True
                    Case Else
                        column.Visible = False
                End Select
            Next

            Me.usrPowerNotes = New usrPowerNotes(Me.HostApplication, Me.HostFramework, Me, PreferencesCVP)
            uiPanelPowerNotesContainer.Controls.Add(Me.usrPowerNotes)
            Me.usrPowerNotes.Dock = DockStyle.Fill

            ' Binds the month calendar to the main schedule so date selection in one drives the
            ' other.
            calendar1.Schedule = Schedule1
            calendar1.SelectionStyle = CalendarSelectionStyle.Schedule

            Try
                ' Saves the current panel layout as the factory copy before loading the user's
                ' layout. The factory file therefore captures the defaults before they are
                ' overwritten.
                PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayoutFactory, UiPanelManager1)
                PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout, UiPanelManager1)
            Catch exPanel As Exception
                LogError.Write(exPanel, "UsrViewTaskList:New:PanelLoadLayouts")
            End Try

            Try
                ' Schedule mode is the starting view; swapViewMode later toggles between it and
                ' the timeline.
                setViewMode(ViewMode.Schedule)
            Catch exViewMode As Exception
                LogError.Write(exViewMode, "UsrViewCalendar:New:setViewMode")
            End Try

            ' Both BeforeLogoff and AfterLogoff route to the same tear-down handler. The log-on
            ' handler is then called directly with Nothing arguments, so preferences load and the
            ' calendar fills without waiting for a log-on event.
            If Not Me.HostApplication Is Nothing Then
                AddHandler Me.HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                AddHandler Me.HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                AddHandler Me.HostApplication.UIClosing, AddressOf HostApplicationUIClosing
                AddHandler Me.HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
                HostApplicationAfterLogon(Nothing, Nothing)
            Else
                ' Without a host there are no log-on events, so preferences are loaded here
                ' instead.
                LoadPreferences(Me)
            End If

            FillYearList()
            FillMonthList()

            Try
                ToolbarFunctions.ToolbarSaveLayout(PreferencesCVP.xmlFileNameToolbarLayoutFactory, UiCommandManager1)
                ' Same save-factory-then-load order as the panels; the last argument is True only
                ' when a host is present.
                ToolbarFunctions.ToolbarLoadLayout(PreferencesCVP.xmlFileNameToolbarLayout, PreferencesCVP.xmlFileNameToolbarLayoutFactory, UiCommandManager1, CBool(IIf(Me.HostApplication Is Nothing, False, True)))
            Catch exToolbar As Exception
                LogError.Write(exToolbar, "usrViewTaskListPlus:New:ToolbarLoadLayouts")
            End Try

            Try
                ' Only the factory grid layout is saved here; no user grid layout is loaded in
                ' this method.
                GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & PreferencesCVP.xmlFileNameBaseLayoutFactory, usrViewTaskList.usrGridEXActivities.GridExActivities)
            Catch exGridEx As Exception
                LogError.Write(exGridEx, "UsrViewTaskList:New:GridExSaveLayouts")
            End Try

            Me.EntityViewMode = Me.EntityViewMode
            Me.EntityTabMode = Me.EntityTabMode

            ' Subscribed as the last step, after the initial view mode and layouts have been
            ' applied.
            AddHandler Schedule1.DatesChanged, AddressOf schedule1_DatesChanged

        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:New")
        End Try
    End Sub

    Private Sub MyBase_Load() Handles MyBase.Load
        ' Each time the control loads, the schedule selection is reset to today as a one-day
        ' range.
        Schedule1.SelectedDays = New DateRange(DateTime.Today, DateTime.Today)
    End Sub

#End Region

#Region " Calendar View Host Handlers "

    Private Sub AddHandlersForHost()
        ' Removes the handler first so repeated calls do not stack another AfterLogon
        ' subscription.
        RemoveHandlersForHost()
        If Not HostApplication Is Nothing Then
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            ACTRefreshMenu = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
        End If
    End Sub

    Private Sub RemoveHandlersForHost()
        If Not HostApplication Is Nothing Then RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
    End Sub

    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If Not HostApplication Is Nothing Then
            ' With a host, the calendar refreshes only when the host switches to its calendar view
            ' and a pending refresh is flagged. The flag is cleared first, so the next switch does
            ' not refresh again.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.ICalendarView"
                    If NeedToRefreshCalendarViewPlus Then
                        NeedToRefreshCalendarViewPlus = False
                        RefreshCalendar()
                    End If
            End Select
        Else
            ' With no host there is no view name to test, so every call refreshes.
            RefreshCalendar()
        End If
    End Sub

    Private Sub AddHostAppplicationHandlers()
        ' Unsubscribes before subscribing so calling this again, such as on each log-on, does not
        ' attach every activity handler twice.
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
        ' The sub-entity save event is attached through the form's type name, not a form instance.
        AddHandler frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf RefreshCalendarCustomSubEntity
    End Sub

    Private Sub RemoveHostAppplicationHandlers()
        ' Detaching is skipped when the framework is not logged on, so none of these handlers are
        ' removed in that state.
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
            RemoveHandler frmSubEntityItemEditGallanex.CustomSubEntitySave, AddressOf RefreshCalendarCustomSubEntity
        End If
    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        ' Preferences load before selectors are bound and the calendar refreshes, since both
        ' depend on them. Activity events are subscribed only after the first refresh.
        LoadPreferences(Me)
        BindSelectorsAll()
        RefreshCalendar()
        AddHostAppplicationHandlers()

        ' Each lifecycle handler is removed and then re-added, so the set of host subscriptions is
        ' rebuilt on every log-on.
        RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon

        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As EventArgs)
        ' Both BeforeLogoff and AfterLogoff invoke this method; isLoggingOff lets the first call
        ' do the tear-down and makes later calls do nothing.
        If Not isLoggingOff Then
            ' Preferences are saved first, while the child controls whose state they may read
            ' still exist.
            SavePreferences()
            RemoveHandlersForHost()
            RemoveHandlersToolbar()
            RemoveHostAppplicationHandlers()
            removehandlerGridEX_DateRange()

            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon

            ' Manager references held by the task list are cleared before that control is
            ' disposed.
            usrViewTaskList.EntityManagerExtended = Nothing
            usrViewTaskList.EntityManagerProject = Nothing
            usrViewTaskList.EntityManagerRelation = Nothing

            EntityManagerProject = Nothing
            EntityManagerRelations = Nothing
            ' Assigning Nothing goes through the setter and writes Nothing into the per-database
            ' project table preference.
            EntityNameProject = Nothing
            EntityManagerExtended = Nothing

            ' After this point the schedules, timeline, task list and grid schedule are disposed
            ' and set to Nothing. Any later code that touches them, such as VisibleEndDate, would
            ' find Nothing.
            Me.usrGridExSchedule.Dispose()
            usrViewTaskList.Dispose()
            Schedule1.Dispose()
            ScheduleDayView.Dispose()
            Timeline1.Dispose()
            BaseTeamCommand.Dispose()

            Me.usrGridExSchedule = Nothing
            usrViewTaskList = Nothing
            Schedule1 = Nothing
            ScheduleDayView = Nothing
            Timeline1 = Nothing
            BaseTeamCommand = Nothing

            EntityManagerProject = Nothing
            EntityManagerRelations = Nothing

            isLoggingOff = True
        End If
    End Sub

    ''' <summary>
    ''' Saves preferences and detaches activity events without disposing controls. It also sets
    ''' isLoggingOff, so a later log-off event skips the full tear-down.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As EventArgs)
        If Not isLoggingOff Then
            RemoveHostAppplicationHandlers()
            SavePreferences()
            isLoggingOff = True
        End If
    End Sub

#End Region

#Region " Calendar View Public Methods "

    Public Sub SetDefaultView()
    End Sub

    Public Sub swapViewMode()
        ' Toggles between the two modes; any mode other than Schedule switches back to Schedule.
        If ViewModeCurrent = ViewMode.Schedule Then
            setViewMode(ViewMode.Timeline)
        Else
            setViewMode(ViewMode.Schedule)
        End If
    End Sub

#End Region

End Class
