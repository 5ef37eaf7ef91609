' Configures and drives a Janus Schedule control and a companion timeline inside a calendar view
' hosted by the Act framework. It applies fixed defaults and switches between day, week, work-week
' and month modes. It also zooms rows or time slots one step at a time and stores the zoom levels
' through PreferencesCVP. Per-date background colours live in the odsDateColors dataset; they are
' edited through a colour dialog and written to an XML file before RefreshCalendar redraws.
' Projects for the calendar come from two sources: an Act date filter over the visible range, and
' a SQL query for uncompleted projects spanning the current date. Their IDs are merged and loaded
' in one call.
Imports System.Data
Imports Act.Framework
Imports Act.Framework.ActCodeGen
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.SystemEntities
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.Schedule

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Schedule Control"

    ''' <summary>
    ''' The whole body runs inside a Try with an empty Catch, so if one assignment throws, every
    ''' later one is skipped silently and those properties (including View and Date) keep their
    ''' previous values.
    ''' </summary>
    Public Sub SetScheduleDefault(ByVal sched As Schedule)
        Try
            sched.AcceptsTab = True
            sched.AddNewMode = AddNewMode.AcceptOnDateChange
            sched.AllDayEventsAlignment = StringAlignment.Near
            sched.AllowDragInNonWorkingTime = True
            ' The four drag modes are combined as flags with Or, so appointments can be dragged in
            ' any of them.
            sched.AllowAppointmentDrag = CType(
                (AllowAppointmentDrag.AllDay Or
                 AllowAppointmentDrag.CurrentDay Or
                 AllowAppointmentDrag.FullDay Or
                 AllowAppointmentDrag.DateRange), AllowAppointmentDrag)
            sched.AllowDayResize = False
            sched.AllowDelete = False
            sched.AllowDrop = False
            sched.AllowEdit = False
            sched.AppointmentsPrefix = String.Empty
            sched.AppointmentsFormatStyle.BackColor = Nothing
            sched.AppointmentsFormatStyle.BackColorGradient = Nothing
            sched.AppointmentsFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
            sched.AppointmentsFormatStyle.BackColor = Nothing
            sched.AppointmentsFormatStyle.BackColorGradient = Nothing
            sched.AppointmentsFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
            sched.BorderStyle = BorderStyle.None
            sched.ClockStyle = ClockStyle.Clock
            sched.CompressWeekEnds = True
            sched.ContinuousScroll = True
            sched.CustomDateFormat = String.Empty
            sched.DayColumns = -1
            sched.DayNavigationButtons = True
            ' Working hours run from 7 to 19, and FirstVisibleTime below opens the view at the
            ' same 07:00 start.
            sched.DayEndHour = 19
            sched.DayStartHour = 7
            sched.Dock = DockStyle.Fill
            sched.FirstVisibleTime = TimeSpan.Parse("07:00:00")
            sched.FirstDayOfWeek = ScheduleDayOfWeek.Monday
            sched.HeaderAppearance = Appearance.Flat
            sched.HiddenAppointmentMode = HiddenAppointmentMode.Navigate
            sched.HideSelection = HideSelection.OnLostFocus
            sched.HighlightCurrentTime = TriState.True
            sched.HourEvenOdd = HourEvenOdd.Bold
            ' Thirty minutes is the middle of the zoom ladder that CollapseScheduleView and
            ' ExpandScheduleView step through.
            sched.Interval = Interval.ThirtyMinutes
            sched.MaxAllDayRows = 5
            sched.MultiSelect = True
            sched.OfficeColorScheme = OfficeColorScheme.Custom
            sched.OfficeCustomColor = Color.FromArgb(234, 234, 234)
            sched.OwnerDrawnArea = OwnerDrawnArea.All
            ' Twenty sits inside the 6 to 44 range that the zoom methods keep row heights within.
            sched.RowHeight = 20
            sched.ShowAllDayArea = True
            sched.ShowAllDayAreaScrollBar = TriState.True
            sched.ShowFindAppointmentButtons = False
            sched.ShowMinutesInTimeNavigator = True
            sched.ShowOwnerList = True
            sched.ShowOwnersHeader = True
            sched.ShowTimeAsClocks = False
            sched.ShowTimeHintOnAppointments = TimeHintOnAppointments.Both
            sched.ShowToolTips = True
            sched.ShowWeekHeaders = TriState.False
            sched.TimeFormat = TimeFormat.AmPm
            sched.VerticalScrollPosition = 2
            sched.View = ScheduleView.Month
            sched.ViewNavigationMode = TriState.True
            sched.VisualStyleAreas.AllDayAreaStyle = VisualStyle.Office2007
            sched.VisualStyle = VisualStyle.Office2007
            ' Date is set last, after View has been switched to Month.
            sched.Date = Now.Date
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Preferences are saved before anything changes, so what is stored reflects the mode being
    ''' left.
    ''' </summary>
    Public Sub setScheduleMode(ByVal ScheduleMode As ScheduleMode,
                               ByVal SavePreference As Boolean)
        If SavePreference Then SavePreferences()
        ' The first selected day is captured before View is reassigned, so Day view can be placed
        ' back on it.
        Dim currentStartDate As Date = Schedule1.SelectedDays.Start.Date
        Schedule1.View = ScheduleMode
        Select Case ScheduleMode
            Case ScheduleMode.DayView
                Schedule1.Date = currentStartDate
            Case ScheduleMode.MonthView
            Case ScheduleMode.WeekView
            Case ScheduleMode.WorkWeek
                ' Consecutive days are appended after the last date until Dates.Count reaches
                ' WorkWeekDaysCount; with 3 dates and a count of 5, two days are added. Extra
                ' dates are never removed, and Dates must hold at least one date for the indexing
                ' to work.
                Do While Schedule1.Dates.Count <= WorkWeekDaysCount - 1
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                Loop
        End Select

        If Not Timeline Is Nothing Then
            ' The timeline follows only when the stored value is exactly "TRUE", since the
            ' comparison is case-sensitive.
            If PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE" Then
                Timeline.SetScheduleMode(ScheduleMode)
            End If
        End If

        If Computer.isMobile Then
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                ' Each view has its own layout file, named as the base file name plus "." plus the
                ' enum name of the view, for example the base name followed by ".Month".
                Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            End If
        End If
    End Sub

    Private Sub uiBtnDay_Click(sender As Object, e As EventArgs)
        setScheduleMode(ScheduleMode.DayView, True)
    End Sub
    ''' <summary>
    ''' Note that this handler opens the WorkWeek mode, while uiBtnWorkWeek_Click opens WeekView.
    ''' </summary>
    Private Sub uiBtnWeek_Click(sender As Object, e As EventArgs)
        setScheduleMode(ScheduleMode.WorkWeek, True)
    End Sub
    Private Sub uiBtnWorkWeek_Click(sender As Object, e As EventArgs)
        setScheduleMode(ScheduleMode.WeekView, True)
    End Sub
    Private Sub uiBtnMonth_Click(sender As Object, e As EventArgs)
        setScheduleMode(ScheduleMode.MonthView, True)
    End Sub

    ''' <summary>
    ''' Zooms out one step, in the schedule or the timeline depending on ViewModeCurrent.
    ''' </summary>
    Private Sub CollapseScheduleView()

        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleView.Week
                    ' At least one date is always kept. WorkWeekDaysCount is updated so that
                    ' setScheduleMode rebuilds the same number of days later.
                    If Schedule1.Dates.Count <= 1 Then Exit Sub
                    Schedule1.Dates.RemoveAt(Schedule1.Dates.Count - 1)
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleView.Day
                    ' Each call moves one step coarser along 5, 10, 15, 20, 30, 60. Sixty and
                    ' twelve minutes are end stops that change nothing.
                    Select Case Schedule1.Interval
                        Case Interval.FiveMinutes
                            Schedule1.Interval = Interval.TenMinutes
                        Case Interval.TenMinutes
                            Schedule1.Interval = Interval.FifteenMinutes
                        Case Interval.FifteenMinutes
                            Schedule1.Interval = Interval.TwentyMinutes
                        Case Interval.TwentyMinutes
                            Schedule1.Interval = Interval.ThirtyMinutes
                        Case Interval.ThirtyMinutes
                            Schedule1.Interval = Interval.SixtyMinutes
                        Case Interval.SixtyMinutes 'DISABLE
                        Case Interval.TwelveMinutes 'DISABLE

                    End Select
                    ' After the interval changes, the view scrolls back to 07:00.
                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()

                Case ScheduleView.WorkWeek, ScheduleView.Month
                    ' Row height shrinks by 1 per call and stops at 6; the new height is stored as
                    ' a preference.
                    If Schedule1.RowHeight = 6 Then Exit Sub
                    Schedule1.RowHeight -= 1
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)
            End Select
        Else
            ' Timeline rows shrink by 5 per call, so a height of 11 goes to 6 and then stops.
            If Timeline.RowHeight <= 6 Then
                Exit Sub
            End If
            Timeline.RowHeight -= 5
            ' The interval size shrinks by 10 only while the result stays above 25: 40 becomes 30,
            ' but 35 is left unchanged.
            If Timeline.IntervalSize - 10 > 25 Then Timeline.SetIntervalSize(Timeline.IntervalSize - 10)
            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline.RowHeight)
            Timeline.Refetch()
            Timeline.Refresh()

        End If
    End Sub
    ''' <summary>
    ''' Mirrors CollapseScheduleView, but the step sizes differ: schedule rows grow by 5 and
    ''' timeline rows by 1.
    ''' </summary>
    Private Sub ExpandScheduleView()

        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleView.Week
                    ' A new last day is appended, so Dates must not be empty.
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleView.Day
                    Select Case Schedule1.Interval
                        Case Interval.FiveMinutes 'DISABLE
                        Case Interval.TenMinutes
                            Schedule1.Interval = Interval.FiveMinutes
                        Case Interval.FifteenMinutes
                            Schedule1.Interval = Interval.TenMinutes
                        Case Interval.TwentyMinutes
                            Schedule1.Interval = Interval.FifteenMinutes
                        Case Interval.ThirtyMinutes
                            Schedule1.Interval = Interval.TwentyMinutes
                        Case Interval.SixtyMinutes
                            Schedule1.Interval = Interval.ThirtyMinutes
                        Case Interval.TwelveMinutes 'DISABLE
                    End Select
                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()
                Case ScheduleView.WorkWeek, ScheduleView.Month
                    ' A height of 40 still grows to 45, because the check runs before the step is
                    ' added.
                    If Schedule1.RowHeight >= 44 Then Exit Sub
                    Schedule1.RowHeight += 5
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)
            End Select
        Else
            ' The timeline stops only when its height is exactly 44. The interval grows by 10
            ' while the result stays below 1000.
            If Timeline.RowHeight = 44 Then
                Exit Sub
            End If
            Timeline.RowHeight += 1
            If Timeline.IntervalSize + 10 < 1000 Then Timeline.SetIntervalSize(Timeline.IntervalSize + 10)
            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline.RowHeight)
            Timeline.Refetch()
            Timeline.Refresh()
        End If

    End Sub

    Public Sub GoToToday()
        Try
            ' The schedule and the timeline both jump to today. Any error is logged rather than
            ' raised.
            Schedule1.Date = DateTime.Today
            If Not Timeline Is Nothing Then Timeline.SetFirstDate(DateTime.Today)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GoToToday")
        End Try
    End Sub

    Public Sub MoveNext()
        ' Both names are upper-cased, so the view check ignores case. Paging happens only while
        ' the calendar view is active.
        If HostApplication.CurrentViewName.ToUpper = "Act.UI.ICalendarView".ToUpper Then
            Schedule1.MoveNext()
        End If
    End Sub
    Public Sub MovePrevious()
        If HostApplication.CurrentViewName.ToUpper = "Act.UI.ICalendarView".ToUpper Then
            Schedule1.MovePrevious()
        End If
    End Sub

    ''' <summary>
    ''' Each row of odsDateColors holds a date in "Key" and an ARGB integer in "Value1".
    ''' </summary>
    Private Sub SetDateColor(ByVal CalDate As Date)
        Try
            Dim EventsChanged As Boolean = False

            Dim DateColor As Color = Color.Transparent
            ' The existing colour for the date seeds the dialog, or Transparent if the date has
            ' none.
            For Each eventDay As DataRow In odsDateColors.Tables(0).Rows
                If Convert.ToDateTime(eventDay("Key")) = CalDate.Date Then
                    DateColor = Color.FromArgb(Convert.ToInt32(eventDay("Value1")))
                    Exit For
                End If
            Next


            Dim dlgColor As New ColorDialog()
            dlgColor.Color = DateColor
            dlgColor.FullOpen = False
            dlgColor.AnyColor = True
            dlgColor.SolidColorOnly = True
            If dlgColor.ShowDialog() = DialogResult.OK Then
                Console.WriteLine(dlgColor.Color)
                EventsChanged = True
                Dim DateFound As Boolean = False
                ' A matching row gets the new colour; otherwise a new row is added below.
                For Each eventDay As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(eventDay("Key")) = CalDate.Date Then
                        DateFound = True
                        eventDay("Value1") = dlgColor.Color.ToArgb
                        Exit For
                    End If
                Next

                If Not DateFound Then
                    Dim dr As DataRow = odsDateColors.Tables(0).NewRow
                    ' The key is stored as short-date text. Lookups turn it back with
                    ' Convert.ToDateTime and compare it with CalDate.Date.
                    dr("Key") = CalDate.ToShortDateString
                    dr("Value1") = dlgColor.Color.ToArgb
                    odsDateColors.Tables(0).Rows.Add(dr)
                End If
            Else
                ' Cancelling the dialog offers to remove an existing colour. EventsChanged is set
                ' even if the user answers No, so the file is rewritten either way.
                Dim DateFound As Boolean = False
                For Each eventDay As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(eventDay("Key")) = CalDate.Date Then
                        DateFound = True
                        Exit For
                    End If
                Next
                If DateFound Then
                    EventsChanged = True
                    If MessageBox.Show("Do you want to remove the dates color?                        ", "Date Color", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        For Each eventDay As DataRow In odsDateColors.Tables(0).Rows
                            If Convert.ToDateTime(eventDay("Key")) = CalDate.Date Then
                                ' The loop exits right after Delete so it does not go on over the
                                ' rows it has just changed. Both schedule controls get Color.Empty
                                ' to clear the painted colour.
                                eventDay.Delete()
                                Schedule1.SetDateBackColor(CalDate, Color.Empty)
                                ScheduleDayView.SetDateBackColor(CalDate, Color.Empty)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            If EventsChanged Then
                ' Changes are committed before WriteXml, so deleted rows are gone from the table
                ' when it is saved. The selection is then cleared after the redraw.
                odsDateColors.Tables(0).AcceptChanges()
                odsDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
                RefreshCalendar()
                Schedule1.SelectedDays = Nothing


            End If
        Catch ex As Exception
            LogError.Write(ex, "SetDayColor")
        End Try

    End Sub

#End Region



    ''' <summary>
    ''' Wraps a single date-range criterion, with UseShortDateTime set, in a FilterClause.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor,
                                 ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria

        Dim filterClause As FilterClause = Nothing

        Dim cFilter As New DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)
        cFilter.UseShortDateTime = True
        filterClause = New FilterClause(cFilter)

        Return filterClause
    End Function

    ''' <summary>
    ''' Combines the two criteria with Or, so a project matches when its start date or its end date
    ''' falls in the range. A project that starts before the range and ends after it matches
    ''' neither; GetProjectEntitiesForCalendar adds such projects through its SQL query.
    ''' </summary>
    Friend Function CriteriaProjectDates(ByVal StartDateFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor,
                                         ByVal EndDateFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor,
                                         ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria

        Dim filterClauses(1) As IFilterCriteria
        Dim filterClause As FilterClause = Nothing

        filterClause = New FilterClause(filterClauses, FilterClause.LogicalConnector.Or)

        filterClauses(0) = New DateFilterCriteria(StartDateFieldDescriptor, cStartDate, cEndDate)
        filterClauses(1) = New DateFilterCriteria(EndDateFieldDescriptor, cStartDate, cEndDate)

        Return filterClause
    End Function

    ''' <summary>
    ''' If anything throws, the error is logged and the function returns Nothing.
    ''' </summary>
    Private Function GetProjectEntitiesForCalendar() As CustomEntityList(Of Classes.CustomSubEntityGallanex)
        Try

            Dim pList As CustomEntityList(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityList(Me.EntityManagerProject, Nothing, {CriteriaProjectDates(StartDateFieldDescriptor, EndDateFieldDescriptor, VisibleStartDate, VisibleEndDate)})

            Dim NowX, NowX2 As String
            ' The invariant yyyyMMdd text is compared as a string literal against the date columns
            ' in the SQL BETWEEN.
            NowX = DateTime.Now.Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            ' The reference date is Schedule1.Date in Schedule mode and the timeline's first date
            ' otherwise; the value for today is always overwritten.
            If ViewModeCurrent = ViewMode.Schedule Then
                NowX = Schedule1.Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            Else
                NowX = Timeline.FirstDate.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            End If

            NowX2 = String.Empty
            ' Selects the ID column, named as the entity name plus "ID", for uncompleted projects
            ' whose start and end dates enclose the reference date.
            NowX2 = "SELECT [" & EntityManagerProject.ManagedEntity.Name & "ID] FROM " & EntityManagerProject.ManagedEntity.Name & " WHERE ('" & NowX & "' BETWEEN [" & StartDateFieldDescriptor.Alias & "] AND [" & EndDateFieldDescriptor.Alias & "]) AND (Completed = 0) "

            Dim dsListX As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, NowX2)
            ' A VB array declared with upper bound n has n+1 slots. With 2 query rows and 3 listed
            ' projects it has 6 elements and index 5 is never filled. A project found by both
            ' sources appears twice.
            Dim ProjectsGuid(dsListX.Tables(0).Rows.Count + pList.Count) As Guid

            Dim idx As Integer
            For Each row As DataRow In dsListX.Tables(0).Rows
                ProjectsGuid(idx) = row(EntityManagerProject.ManagedEntity.Name & "ID")
                idx += 1
            Next

            For Each proj As Classes.CustomSubEntityGallanex In pList
                ProjectsGuid(idx) = proj.ID
                idx += 1
            Next

            ' All collected IDs are loaded in a single call.
            Return Me.EntityManagerProject.GetCustomEntitiesByID(Nothing, ProjectsGuid)

        Catch ex As Exception
            LogError.Write(ex, "GetProjectEntitiesForCalendar")

        End Try

    End Function

    Private Sub RefreshCalendarCustomSubEntity(ByVal sender As Object, ByVal e As Classes.CustomEntityItemEventArgs)
        Try
            Dim refresh As Boolean = True

            ' Unlike MoveNext, this view-name check is case-sensitive, so the calendar reloads
            ' only on an exact match.
            If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshCalendarCustomSubEntity")
        End Try
    End Sub


End Class
