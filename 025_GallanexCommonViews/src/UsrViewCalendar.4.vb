' Configures the Janus calendar of a user control and reacts to its view, zoom, date and colour
' actions. SetScheduleDefault applies a fixed baseline look to a Schedule, and setScheduleMode
' switches the view, optionally following with the Timeline and loading a layout per view.
' CollapseScheduleView and ExpandScheduleView zoom whichever of Schedule1 or Timeline is current
' and persist row heights through PreferencesCVP. Per-date background colours live in
' odsDateColors and are written to an XML file after each change. Project entities for the
' calendar are gathered from two sources: an entity-list filter on the visible range plus a SQL
' query for open projects covering the current date.
Imports Janus.Windows.Schedule
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Interfaces
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities


Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Applies one fixed baseline to any Schedule passed in: read-only appointments (no edit,
    ''' delete or drop), week view on today, a 07:00–19:00 working day starting on Monday, 30-minute
    ''' slots and 24-hour time. Any exception is caught and ignored, so properties set before a
    ''' failing assignment keep their new values.
    ''' </summary>
    Public Sub SetScheduleDefault(ByVal sched As Schedule)
        Try

            sched.AcceptsTab = True
            sched.AddNewMode = AddNewMode.MarqueeSelection
            sched.AllDayEventsAlignment = StringAlignment.Near
            sched.AllowDragInNonWorkingTime = True
            sched.AllowAppointmentDrag = AllowAppointmentDrag.All
            sched.AllowDayResize = False
            sched.AllowDelete = False
            sched.AllowDrop = False
            sched.AllowEdit = False
            sched.AppointmentsPrefix = String.Empty
            With sched.AppointmentsFormatStyle
                .BackColor = Nothing
                .BackColorGradient = Nothing
                .BackgroundGradientMode = BackgroundGradientMode.None
                .BackColor = Nothing
                .BackColorGradient = Nothing
                .BackgroundGradientMode = BackgroundGradientMode.None

            End With
            sched.BorderStyle = BorderStyle.None
            sched.ClockStyle = ClockStyle.Analog
            sched.CompressWeekEnds = True
            sched.ContinuousScroll = True
            sched.CustomDateFormat = String.Empty
            sched.DayColumns = -1
            sched.DayNavigationButtons = True
            sched.DayEndHour = 19
            sched.DayStartHour = 7
            sched.Dock = DockStyle.Fill
            sched.FirstVisibleTime = TimeSpan.Parse("07:00:00")
            sched.FirstDayOfWeek = ScheduleDayOfWeek.Monday
            sched.HeaderAppearance = [Appearance].Default
            sched.HiddenAppointmentMode = HiddenAppointmentMode.Show
            sched.HideSelection = HideSelection.EmptyAreas
            sched.HighlightCurrentTime = TriState.True
            sched.HourEvenOdd = HourEvenOdd.Even
            sched.Interval = Interval.Minute30
            sched.MaxAllDayRows = 5
            sched.MultiSelect = True
            sched.OfficeColorScheme = OfficeColorScheme.OfficeCustom
            sched.OfficeCustomColor = Color.FromArgb(234, 234, 234)
            ' Combines the owner-drawn areas as bit flags with Or, so every listed header, ruler
            ' and background area is marked for owner drawing at once.
            sched.OwnerDrawnArea = OwnerDrawnArea.Background Or OwnerDrawnArea.AllDayAreaHeader Or OwnerDrawnArea.AllDayAreaHeaderSpecialDay Or OwnerDrawnArea.AppointmentsAreaHeader Or OwnerDrawnArea.AppointmentsAreaHeaderSpecialDay Or OwnerDrawnArea.OwnerHeader Or OwnerDrawnArea.TimeScaleHeader Or OwnerDrawnArea.TimeScaleHeaderSpecialDay Or OwnerDrawnArea.TimeScaleRuler Or OwnerDrawnArea.TimeScaleRulerSpecialDay
            sched.RowHeight = 20
            sched.ShowAllDayArea = True
            sched.ShowAllDayAreaScrollBar = TriState.True
            sched.ShowFindAppointmentButtons = False
            sched.ShowMinutesInTimeNavigator = True
            sched.ShowOwnerList = True
            sched.ShowOwnersHeader = True
            sched.ShowTimeAsClocks = False
            sched.ShowTimeHintOnAppointments = TimeHintOnAppointments.Start
            sched.ShowToolTips = True
            sched.ShowWeekHeaders = TriState.Default
            sched.TimeFormat = TimeFormat.Hour24
            sched.VerticalScrollPosition = 2
            sched.View = ScheduleView.WeekView
            sched.ViewNavigationMode = TriState.True
            sched.VisualStyleAreas.AllDayAreaStyle = VisualStyle.General
            sched.VisualStyle = VisualStyle.General
            ' Date is set last, after View and FirstDayOfWeek, so the week shown is computed under
            ' the final settings.
            sched.Date = Now.Date


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches Schedule1 to the given mode, then aligns the Timeline and panel layouts to it. When
    ''' SavePreference is True, SavePreferences runs before anything on the calendar changes.
    ''' </summary>
    Public Sub setScheduleMode(ByVal ScheduleMode As ScheduleMode, ByVal SavePreference As Boolean)

        If SavePreference Then
            SavePreferences()
        End If

        Dim CalDate As Date
        ' The first selected day is read before View changes, so DayView can open on the day the
        ' user had selected.
        CalDate = Schedule1.SelectedDays.Start.Date
        Schedule1.View = ScheduleMode

        Select Case ScheduleMode
            Case ScheduleMode.DayView
                Schedule1.Date = CalDate
            Case ScheduleMode.WeekView

            Case ScheduleMode.MonthView

            Case ScheduleMode.WorkWeek
                ' Pads the work week with consecutive days until it holds WorkWeekDaysCount dates;
                ' e.g. one date and a count of 5 adds the next 4 days. The count is kept up to
                ' date by the collapse and expand handlers.
                While Schedule1.Dates.Count <= WorkWeekDaysCount - 1
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                End While
        End Select
        If Timeline IsNot Nothing Then
            ' The Timeline follows only when the preference value is exactly the uppercase string
            ' "TRUE".
            If PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE" Then
                Timeline.SetScheduleMode(ScheduleMode)
            End If
        End If

        If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
            ' Each view gets its own layout file, named from the base file name plus "." and the
            ' view's enum name, e.g. the base followed by ".WeekView".
            PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
        End If

    End Sub

    Private Sub uiBtnDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Switches to DayView and saves preferences first.
        setScheduleMode(ScheduleMode.DayView, True)
    End Sub

    Private Sub uiBtnWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Switches to WorkWeek mode and saves preferences first.
        setScheduleMode(ScheduleMode.WorkWeek, True)
    End Sub

    Private Sub uiBtnWorkWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Switches to WeekView mode and saves preferences first.
        setScheduleMode(ScheduleMode.WeekView, True)
    End Sub

    Private Sub uiBtnMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Switches to MonthView and saves preferences first.
        setScheduleMode(ScheduleMode.MonthView, True)
    End Sub

    ''' <summary>
    ''' Zooms out the current view by one step: fewer work-week days, a coarser day interval, lower
    ''' week/month rows, or a smaller timeline.
    ''' </summary>
    Private Sub CollapseScheduleView()
        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleView.WorkWeek
                    ' The last day is kept, so the work week never ends with no date.
                    If Schedule1.Dates.Count <= 1 Then Exit Sub
                    Schedule1.Dates.RemoveAt(Schedule1.Dates.Count - 1)
                    ' Storing the new count means a later setScheduleMode(WorkWeek) pads back to
                    ' this same number of days.
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleView.DayView
                    ' Each call coarsens the interval by one step along 5, 10, 15, 20, 30, 60
                    ' minutes; at 60 nothing changes.
                    Select Case Schedule1.Interval
                        Case Interval.Minute5
                            Schedule1.Interval = Interval.Minute10
                        Case Interval.Minute10
                            Schedule1.Interval = Interval.Minute15
                        Case Interval.Minute15
                            Schedule1.Interval = Interval.Minute20
                        Case Interval.Minute20
                            Schedule1.Interval = Interval.Minute30
                        Case Interval.Minute30
                            Schedule1.Interval = Interval.Minute60
                        Case Interval.Minute60

                    End Select
                    ' After the interval changes, 07:00 is scrolled back into view, matching the
                    ' default start of the working day.
                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()
                Case ScheduleView.WeekView, ScheduleView.MonthView
                    ' Row height goes down by 1 per call and stops at 6; the new height is saved
                    ' under "Schedule.RowHeight".
                    If Schedule1.RowHeight = 6 Then Return
                    Schedule1.RowHeight = Schedule1.RowHeight - 1
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)
            End Select
        Else

            ' Timeline rows shrink by 5 per call, and the check only stops when the height is
            ' exactly 6.
            If Timeline.RowHeight = 6 Then Return
            Timeline.RowHeight = Timeline.RowHeight - 5

            ' The interval size shrinks by 10 only if the result stays above 25; e.g. 40 becomes
            ' 30, but 35 is left as is because 25 is not above 25.
            If Timeline.IntervalSize - 10 > 25 Then
                Timeline.SetIntervalSize((Timeline.IntervalSize - 10))
            End If

            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline.RowHeight)
            ' Refetch runs before Refresh so the timeline redraws with data fetched for the new
            ' sizes.
            Timeline.Refetch()
            Timeline.Refresh()

        End If
    End Sub
    ''' <summary>
    ''' Mirror of CollapseScheduleView: zooms in one step in whichever of Schedule1 or Timeline is
    ''' current.
    ''' </summary>
    Private Sub ExpandScheduleView()
        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleView.WorkWeek
                    ' Adds the day after the current last date; the count is saved so mode
                    ' switches keep the widened work week.
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleView.DayView
                    ' Each call refines the interval by one step along 60, 30, 20, 15, 10, 5
                    ' minutes; at 5 nothing changes.
                    Select Case Schedule1.Interval
                        Case Interval.Minute5
                        Case Interval.Minute10
                            Schedule1.Interval = Interval.Minute5
                        Case Interval.Minute15
                            Schedule1.Interval = Interval.Minute10
                        Case Interval.Minute20
                            Schedule1.Interval = Interval.Minute15
                        Case Interval.Minute30
                            Schedule1.Interval = Interval.Minute20
                        Case Interval.Minute60
                            Schedule1.Interval = Interval.Minute30
                    End Select
                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()
                Case ScheduleView.WeekView, ScheduleView.MonthView
                    ' Row height grows by 5 per call and is saved under "Schedule.RowHeight";
                    ' growth stops only when the height equals 44 exactly.
                    If Schedule1.RowHeight = 44 Then Return
                    Schedule1.RowHeight = Schedule1.RowHeight + 5
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)
            End Select
        Else

            ' Timeline rows grow by 1 per call up to 44, and the height is persisted under
            ' "TimeLine.RowHeight".
            If Timeline.RowHeight = 44 Then Return
            Timeline.RowHeight = Timeline.RowHeight + 1

            ' The interval size grows by 10 only while the result stays below 1000; e.g. 985
            ' becomes 995, but 990 is left as is.
            If Timeline.IntervalSize + 10 < 1000 Then
                Timeline.SetIntervalSize((Timeline.IntervalSize + 10))
            End If

            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline.RowHeight)
            Timeline.Refetch()
            Timeline.Refresh()

        End If
    End Sub


    ''' <summary>
    ''' Moves both the schedule and, when it exists, the timeline to today; failures are logged
    ''' under "GoToToday" rather than raised.
    ''' </summary>
    Public Sub GoToToday()
        Try
            Schedule1.Date = Date.Today
            If Timeline IsNot Nothing Then
                Timeline.SetFirstDate(Date.Today)
            End If


        Catch ex As Exception
            LogError.Write(ex, "GoToToday")
        End Try
    End Sub


    Public Sub MoveNext()

        ' Only Schedule1 is moved here; the timeline is not touched.
        Schedule1.MoveNext()

    End Sub

    Public Sub MovePrevious()

        ' Only Schedule1 is moved here; the timeline is not touched.
        Schedule1.MovePrevious()

    End Sub

    ''' <summary>
    ''' Lets the user pick a background colour for one date, or clear it. odsDateColors rows map a
    ''' date in Key to an ARGB integer in Value1. Every path that may have changed the table commits
    ''' it and rewrites the XML file.
    ''' </summary>
    Private Sub SetDateColor(ByVal CalDate As Date)
        Try
            Dim CalColor As New ColorDialog
            Dim SomethingChange As Boolean
            SomethingChange = False
            Dim MyColor As Color = System.Drawing.Color.Transparent

            ' Pre-selects the date's stored colour in the dialog; with no stored row the dialog
            ' starts at Transparent.
            For Each row As DataRow In odsDateColors.Tables(0).Rows
                If Convert.ToDateTime(row("Key")) = CalDate.Date Then
                    MyColor = Color.FromArgb(Convert.ToInt32(row("Value1")))
                    Exit For
                End If
            Next

            CalColor.Color = MyColor
            CalColor.FullOpen = False
            CalColor.AnyColor = True
            CalColor.SolidColorOnly = True


            If CalColor.ShowDialog = DialogResult.OK Then
                Console.WriteLine(CalColor.Color)
                SomethingChange = True
                Dim FoundIt As Boolean = False
                ' On OK, an existing row for the date is updated in place; otherwise a new row is
                ' added, so each date keeps a single row.
                For Each row As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(row("Key")) = CalDate.Date Then
                        FoundIt = True
                        row("Value1") = CalColor.Color.ToArgb

                        Exit For
                    End If
                Next
                If FoundIt = False Then
                    Dim NewRow As DataRow
                    NewRow = odsDateColors.Tables(0).NewRow
                    ' The key is stored as the short date string, and lookups read it back through
                    ' Convert.ToDateTime to compare with CalDate.Date.
                    NewRow("Key") = CalDate.ToShortDateString
                    NewRow("Value1") = CalColor.Color.ToArgb
                    odsDateColors.Tables(0).Rows.Add(NewRow)


                End If

            Else

                ' On Cancel with a stored colour, the user is offered removal. SomethingChange is
                ' set before the answer, so the table is committed and rewritten even when the
                ' user answers No.
                Dim FoundIt As Boolean = False
                For Each row As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(row("Key")) = CalDate.Date Then
                        FoundIt = True
                        Exit For
                    End If
                Next
                If FoundIt Then
                    SomethingChange = True
                    If MessageBox.Show("Do you want to remove the dates color?                        ", "Date Color", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        For Each row As DataRow In odsDateColors.Tables(0).Rows
                            If Convert.ToDateTime(row("Key")) = CalDate.Date Then

                                ' Exit For follows Delete directly, so the loop never reads fields
                                ' of the deleted row, which ADO.NET refuses.
                                row.Delete()
                                Schedule1.SetDateBackColor(CalDate, Color.Empty)
                                ' The colour is cleared on both Schedule1 and ScheduleDayView by
                                ' setting Color.Empty.
                                ScheduleDayView.SetDateBackColor(CalDate, Color.Empty)
                                Exit For
                            End If
                        Next
                    End If
                End If

            End If

            If SomethingChange Then
                ' AcceptChanges commits the edits and drops deleted rows before WriteXml, so the
                ' file holds only the current colours.
                odsDateColors.Tables(0).AcceptChanges()
                odsDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
                RefreshCalendar()

                ' Clearing the selection after the refresh leaves no day highlighted over the
                ' newly coloured date.
                Schedule1.SelectedDays = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetDayColor")
        End Try
    End Sub
    ''' <summary>
    ''' Wraps a single date-range criterion on one field in a FilterClause, with UseShortDateTime
    ''' set on it.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As CustomEntityFieldDescriptor, ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria
        Dim HostGroupedFilterClause As FilterClause = Nothing
        Dim NewCriteriaDate As New DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)

        NewCriteriaDate.UseShortDateTime = True

        HostGroupedFilterClause = New FilterClause( _
          New IFilterCriteria() {NewCriteriaDate})

        Return HostGroupedFilterClause
    End Function
    ''' <summary>
    ''' Builds an Or clause over two date-range criteria, so a project matches when its start date
    ''' or its end date lies between cStartDate and cEndDate.
    ''' </summary>
    Friend Function CriteriaProjectDates(ByVal StartDateFieldDescriptor As CustomEntityFieldDescriptor, ByVal EndDateFieldDescriptor As CustomEntityFieldDescriptor, ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria
        Dim ProjectBetweenDatesFilterClause As FilterClause = Nothing
        Dim Criterias(1) As IFilterCriteria
        ProjectBetweenDatesFilterClause = New FilterClause(Criterias, FilterClause.LogicalConnector.[Or])

        Criterias(0) = New DateFilterCriteria(StartDateFieldDescriptor, cStartDate, cEndDate)
        Criterias(1) = New DateFilterCriteria(EndDateFieldDescriptor, cStartDate, cEndDate)

        Return ProjectBetweenDatesFilterClause
    End Function

    ''' <summary>
    ''' Merges two sets of projects: those whose start or end date falls in the visible range, and
    ''' open projects whose date range contains the current calendar date. Any exception is
    ''' logged and Nothing is returned.
    ''' </summary>
    Private Function GetProjectEntitiesForCalendar() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Try

            Dim Criteria() As IFilterCriteria = Nothing
            Dim Sorts() As SortCriteria = Nothing

            ' Set one: projects whose start or end date falls in the visible date range.
            Criteria = New IFilterCriteria() { _
                                CriteriaProjectDates(StartDateFieldDescriptor, EndDateFieldDescriptor, VisibleStartDate, VisibleEndDate)}

            Dim EntityList As CustomEntityList(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityList(EntityManagerProject, Sorts, Criteria)


            Dim CalDate As String
            CalDate = Now.Date.ToShortDateString
            ' The reference date comes from Schedule1 in schedule mode and from the timeline's
            ' first date otherwise; the initial value from Now is always overwritten.
            If ViewModeCurrent = ViewMode.Schedule Then
                CalDate = Schedule1.Date.ToShortDateString
            Else
                CalDate = Timeline.FirstDate.ToShortDateString
            End If

            Dim CadenaWhereSchedule As String = String.Empty
            ' Set two: IDs of projects not marked completed whose start-to-end range contains the
            ' reference date, read with a raw SQL query on the project table.
            CadenaWhereSchedule = "SELECT [" & EntityManagerProject.ManagedEntity.Name & "ID] FROM " & EntityManagerProject.ManagedEntity.Name & " WHERE ('" & CalDate & "' BETWEEN [" & StartDateFieldDescriptor.Alias & "] AND [" & EndDateFieldDescriptor.Alias & "]) AND (Completed = 0) "

            Dim ds As DataSet

            ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, CadenaWhereSchedule)

            Dim IDsArray(0 To ds.Tables(0).Rows.Count + EntityList.Count) As Guid

            Dim index As Integer
            ' The IDs are packed into one array in order: the SQL rows first, then the entity-list
            ' items; e.g. 3 rows and 2 items fill indices 0–2, then 3–4. index starts at the
            ' Integer default of 0.
            For Each row As DataRow In ds.Tables(0).Rows
                IDsArray(index) = row(EntityManagerProject.ManagedEntity.Name & "ID")
                index += 1
            Next
            For Each itemdurkin As Gallanex.Common.Classes.CustomSubEntityGallanex In EntityList
                IDsArray(index) = itemdurkin.ID
                index += 1
            Next

            ' A single lookup by ID returns the combined list used by the calendar.
            Return EntityManagerProject.GetCustomEntitiesByID(Nothing, IDsArray)
        Catch ex As Exception
            LogError.Write(ex, "GetProjectEntitiesForCalendar")
        End Try
    End Function

    ''' <summary>
    ''' Reads the IDs of open projects whose range contains the current calendar date, using the
    ''' same date choice and query as GetProjectEntitiesForCalendar. Any exception is logged under
    ''' "CriteriaProjectsIDs" and Nothing is returned.
    ''' </summary>
    Friend Function xxxCriteriaProjectsIDs(ByVal ProjectEntityName As String, _
                                           ByVal StartDateField As String, _
                                           ByVal EndDateField As String) As IFilterCriteria
        Try

            Dim CalDate As String
            CalDate = Now.Date.ToShortDateString
            If ViewModeCurrent = ViewMode.Schedule Then
                CalDate = Schedule1.Date.ToShortDateString
            Else
                CalDate = Timeline.FirstDate.ToShortDateString
            End If

            Dim CadenaWhereSchedule As String = String.Empty
            CadenaWhereSchedule = "SELECT [" & ProjectEntityName & "ID] FROM " & ProjectEntityName & " WHERE ('" & CalDate & "' BETWEEN [" & StartDateField & "] AND [" & EndDateField & "]) AND (Completed = 0) "

            Dim ds As DataSet

            ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, CadenaWhereSchedule)

            Dim IDsArray(0 To ds.Tables(0).Rows.Count) As Guid

            Dim index As Integer
            For Each row As DataRow In ds.Tables(0).Rows
                IDsArray(index) = row(ProjectEntityName & "ID")
                index += 1
            Next

            EntityManagerProject.GetCustomEntitiesByID(Nothing, IDsArray)

            Dim myFilterCriteria(1) As IFilterCriteria

            Dim BetweenSubEntityCriteria As FilterClause = Nothing
            BetweenSubEntityCriteria = New FilterClause(myFilterCriteria, FilterClause.LogicalConnector.[Or])
            Return BetweenSubEntityCriteria

        Catch ex As Exception
            LogError.Write(ex, "CriteriaProjectsIDs")

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Handler for custom entity item events; with the condition as written, each event leads to a
    ''' full RefreshCalendar call.
    ''' </summary>
    Private Sub RefreshCalendarCustomSubEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

        Try
            If True Then
                RefreshCalendar()
            Else
                RemoveSubEntityFromSchedule(e.EntityItem)

                If isToolkitInstalled Then

                    For Each CalendarRow As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                        If CalendarRow.ViewCustomTableName.ToUpper = e.EntityName.ToUpper Then
                            If CalendarRow.CalendarSwitch Then

                                Dim SubEntityCustomTasksBetweenStartDate As CustomEntityFieldDescriptor
                                Dim SubEntityCustomTasksBetweenEndDate As CustomEntityFieldDescriptor
                                Dim SubEntityCustomTasksBetweenDescription As CustomEntityFieldDescriptor

                                SubEntityCustomTasksBetweenStartDate = Classes.CustomSubEntity.GetFieldDescriptorByANYString(CalendarRow.CalendarStartDate, e.EntityManager)
                                SubEntityCustomTasksBetweenEndDate = Classes.CustomSubEntity.GetFieldDescriptorByANYString(CalendarRow.CalendarEndDate, e.EntityManager)
                                SubEntityCustomTasksBetweenDescription = Classes.CustomSubEntity.GetFieldDescriptorByANYString(CalendarRow.CalendarDescription, e.EntityManager)

                                If SubEntityCustomTasksBetweenStartDate IsNot Nothing And _
                                    SubEntityCustomTasksBetweenEndDate IsNot Nothing And _
                                    SubEntityCustomTasksBetweenDescription IsNot Nothing Then

                                    Dim SubEntityCustomTasksBetweenStartDateDate As Date
                                    Dim SubEntityCustomTasksBetweenEndDateDate As Date
                                    Dim SubEntityCustomTasksBetweenCommentsString As String
                                    Dim SubEntityCustomTasksBetweenCategoryString As String

                                    SubEntityCustomTasksBetweenStartDateDate = CDate(SubEntityCustomTasksBetweenStartDate.GetValue(e.EntityItem))
                                    SubEntityCustomTasksBetweenEndDateDate = CDate(SubEntityCustomTasksBetweenEndDate.GetValue(e.EntityItem))
                                    SubEntityCustomTasksBetweenCommentsString = CStr(SubEntityCustomTasksBetweenDescription.GetValue(e.EntityItem))

                                    SubEntityCustomTasksBetweenCategoryString = CalendarRow.ViewCustomTableName

                                    If SubEntityCustomTasksBetweenEndDateDate >= SubEntityCustomTasksBetweenStartDateDate Then


                                        AddSubEntityToSchedule(e.EntityItem, SubEntityCustomTasksBetweenStartDateDate, SubEntityCustomTasksBetweenEndDateDate, SubEntityCustomTasksBetweenCommentsString, "COMMNETS")

                                    End If

                                End If

                            End If

                        End If

                    Next
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshCalendarCustomSubEntity")

        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the task list only on the first activation of the tasks panel after another panel
    ''' was active.
    ''' </summary>
    Private Sub UiPanelManager1_PanelActivated(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles UiPanelManager1.PanelActivated
        If e.Panel.Name = "uiPanelGridExTasks" Then
            If Not uiPanelGridExTasksIsVisible Then
                uiPanelGridExTasksIsVisible = True
                RefreshTaskList(True)
            End If
        Else
            ' Activating any other panel clears the flag, so the next activation of the tasks
            ' panel refreshes the list again.
            uiPanelGridExTasksIsVisible = False
        End If

    End Sub

End Class
