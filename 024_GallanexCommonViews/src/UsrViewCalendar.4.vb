' Switches the calendar control between a Janus schedule view and a Janus timeline view, sets
' default appearance and behaviour for both controls, and lets the user zoom, navigate and colour
' individual dates. setViewMode and setScheduleMode carry the current date across when the view
' changes. When the matching preference strings are "TRUE", setScheduleMode also retunes the
' timeline tiers and reloads panel layouts. The collapse and expand routines step the zoom level
' of whichever view ViewModeCurrent selects and store the new row heights through PreferencesCVP.
' SetDateColor keeps per-date colours in the first table of odsDateColors, writes them to an XML
' file and then calls RefreshCalendar.
Imports Gallanex.Common.utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.Schedule

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "VIEW MODE"
    Public Sub setViewMode(ByVal ViewMode As ViewMode)
        ' ViewModeCurrent is stored before anything else, so the collapse and expand routines read
        ' the new mode to decide whether to act on the schedule or on the timeline.
        ViewModeCurrent = ViewMode
        Select Case ViewModeCurrent
            Case ViewMode.TimeLine
                UiPanelGroupSideBar.Closed = False
                uiPanelSchedule.Closed = False
                uiPanelSchedule.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Right
                uiPanelTimeLine.Closed = True
                uiPanelTimeLine.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Bottom
                mnuViewMode.Text = "Timeline "
                mnuViewMode.ImageKey = "TimeLine.bmp"
                uiBtnViewMode.Text = "View as Timeline"
                ' The date is copied across so the schedule opens on the day the timeline was
                ' showing; the time part of FirstDate is dropped.
                Schedule1.Date = Timeline1.FirstDate.Date
            Case ViewMode.Schedule
                UiPanelGroupSideBar.Closed = True

                uiPanelSchedule.Closed = True
                uiPanelSchedule.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Bottom

                uiPanelTimeLine.Closed = False
                uiPanelTimeLine.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Right

                mnuViewMode.Text = "Schedule"
                mnuViewMode.ImageKey = "Schedule.bmp"
                uiBtnViewMode.Text = "View as Schedule"
                ' The mirror of the TimeLine branch: the timeline starts at the schedule's current
                ' date.
                Timeline1.FirstDate = Schedule1.Date
        End Select
    End Sub
#End Region

#Region "Janus - Set Style And Rules"

    Private Sub SetVisualStyleManager()
        Try

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "TimeLine - SetDefault"
    Public Sub SetTimeLineDefault(ByVal tLine As Janus.Windows.TimeLine.TimeLine)
        Dim tLineGroup1 As Janus.Windows.TimeLine.TimeLineGroup
        Dim tLineField1 As Janus.Windows.TimeLine.TimeLineField
        Try

            ' A fresh Owner field is created on each call but is added to Fields only when no
            ' Owner field exists yet, so repeated calls never add a second Owner field.
            tLineField1 = New Janus.Windows.TimeLine.TimeLineField()
            tLineField1.DataMember = "Owner"
            If tLine.Fields("Owner") Is Nothing Then
                tLine.Fields.Add(tLineField1)
            End If
            tLineGroup1 = New Janus.Windows.TimeLine.TimeLineGroup(tLineField1)

            tLineGroup1.Key = "OwnerGroup"

            ' The groups are cleared before the single OwnerGroup is added, so calling this again
            ' does not stack groups.
            tLine.Groups.Clear()
            tLine.Groups.Add(tLineGroup1)

            tLine.AcceptsTab = True
            tLine.AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.All


            tLine.AllowEdit = False
            tLine.BorderStyle = Janus.Windows.TimeLine.BorderStyle.None
            tLine.MultiSelect = False
            tLine.GridLines = Janus.Windows.TimeLine.GridLines.None
            tLine.GridLineStyle = Janus.Windows.TimeLine.GridLineStyle.Solid
            tLine.Name = "Gallanex TimeLine"
            tLine.RowHeight = 30
            tLine.ItemsBarFormatStyle.BackColor = Color.Blue
            tLine.ItemsFormatStyle.BackColor = Color.White
            tLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.Hour

            tLine.ItemsLineStyle = Janus.Windows.TimeLine.ItemsLineStyle.Solid

            'color non working hours
            Dim hRange As New Janus.Windows.TimeLine.TimeLineHourRange()

            ' DayOfWeek is a flag value, so Or combines Saturday and Sunday into one range that is
            ' shaded with the light control colour.
            hRange.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Sunday Or Janus.Windows.TimeLine.DayOfWeek.Saturday

            hRange.FormatStyle.BackColor = SystemColors.ControlLight
            ' Each call appends another range to WorkingHoursRange; nothing here clears earlier
            ' ranges.
            tLine.WorkingHourSchema.WorkingHoursRange.Add(hRange)

            tLine.ItemsLineStyle = Janus.Windows.TimeLine.ItemsLineStyle.Solid
        Catch ex As Exception
            ' Errors are logged under the method name and not rethrown, so a failure leaves the
            ' timeline partly configured.
            LogError.Write(ex, "SetTimeLineDefault")
        End Try
    End Sub
#End Region

#Region "Schedule - SetDefault"
    ''' <summary>
    ''' Gives a schedule control its fixed defaults and moves it to today's date. Any exception is
    ''' swallowed without logging, so a setting that fails leaves the later settings unapplied.
    ''' </summary>
    Public Sub SetScheduleDefault(ByVal sched As Janus.Windows.Schedule.Schedule)
        Try
            sched.AcceptsTab = True
            sched.AddNewMode = Janus.Windows.Schedule.AddNewMode.Double
            sched.AllDayEventsAlignment = StringAlignment.Near
            sched.AllowDragInNonWorkingTime = True
            sched.AllowAppointmentDrag = Janus.Windows.Schedule.AllowAppointmentDrag.All
            sched.AllowDayResize = False
            sched.AllowDelete = False
            sched.AllowDrop = False
            sched.AllowEdit = False
            sched.AppointmentsPrefix = String.Empty
            sched.BorderStyle = Janus.Windows.Schedule.BorderStyle.None
            sched.ClockStyle = Janus.Windows.Schedule.ClockStyle.TwelveHour
            sched.CompressWeekEnds = True
            sched.ContinuousScroll = True
            sched.CustomDateFormat = "ddd, MMM dd"
            sched.DayColumns = -1
            sched.DayNavigationButtons = True
            ' Working hours run from 7 to 19, and FirstVisibleTime below is the same 07:00, so the
            ' first row shown is the start of the working day.
            sched.DayEndHour = 19
            sched.DayStartHour = 7
            sched.Dock = System.Windows.Forms.DockStyle.Fill
            sched.FirstVisibleTime = System.TimeSpan.Parse("07:00:00")
            sched.FirstDayOfWeek = ScheduleDayOfWeek.Monday

            sched.HeaderAppearance = Janus.Windows.Schedule.Appearance.Flat
            sched.HiddenAppointmentMode = Janus.Windows.Schedule.HiddenAppointmentMode.Dashed
            sched.HideSelection = Janus.Windows.Schedule.HideSelection.InactiveControl
            sched.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True
            sched.HourEvenOdd = Janus.Windows.Schedule.HourEvenOdd.None
            sched.Interval = Janus.Windows.Schedule.Interval.ThirtyMinutes
            sched.MaxAllDayRows = 5

            sched.MultiSelect = True
            sched.Office2007ColorScheme = Janus.Windows.Schedule.Office2007ColorScheme.Custom
            ' Each channel is 234, a light grey used as the custom Office 2007 colour.
            sched.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
            sched.OwnerDrawnArea = Janus.Windows.Schedule.OwnerDrawnArea.All
            sched.RowHeight = 20
            sched.ShowAllDayArea = True
            sched.ShowAllDayAreaScrollBar = Janus.Windows.Schedule.TriState.True
            sched.ShowFindAppointmentButtons = False
            sched.ShowMinutesInTimeNavigator = True
            sched.ShowOwnerList = True
            sched.ShowOwnersHeader = True
            sched.ShowTimeAsClocks = False
            sched.ShowTimeHintOnAppointments = Janus.Windows.Schedule.TimeHintOnAppointments.DoNotShow
            sched.ShowToolTips = True
            sched.ShowWeekHeaders = Janus.Windows.Schedule.TriState.False
            sched.TimeFormat = Janus.Windows.Schedule.TimeFormat.Time12Hour
            sched.VerticalScrollPosition = 2
            sched.View = Janus.Windows.Schedule.ScheduleView.MonthView
            sched.ViewNavigationMode = Janus.Windows.Schedule.TriState.True
            sched.VisualStyleAreas.AllDayAreaStyle = Janus.Windows.Schedule.VisualStyle.Standard
            sched.VisualStyle = Janus.Windows.Schedule.VisualStyle.Office2007


            ' The date is set last, after the view and layout options are in place.
            sched.Date = Now.Date
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Schedule - SetMode"

    ''' <summary>
    ''' SavePreferences runs before the view changes, so it records the state of the view being
    ''' left.
    ''' </summary>
    Public Sub setScheduleMode(ByVal ScheduleMode As ScheduleMode, ByVal SavePreference As Boolean)
        If SavePreference Then
            SavePreferences()
        End If

        ' The start of the selection is read before View is changed so that DayView opens on the
        ' day selected in the previous view.
        Dim tSelDate As Date = Schedule1.SelectedDays.Start.Date

        Schedule1.View = ScheduleMode
        Select Case ScheduleMode
            Case ScheduleMode.DayView
                Schedule1.Date = tSelDate
            Case ScheduleMode.MonthView
            Case ScheduleMode.WeekView
            Case ScheduleMode.WorkWeek

                ' The loop pads Dates until it holds WorkWeekDaysCount days, each one day after
                ' the last. For example, 5 dates with a count of 7 adds two more days. It indexes
                ' the last date, so Dates must not be empty, and it never removes dates beyond the
                ' count.
                While (Schedule1.Dates.Count <= WorkWeekDaysCount - 1)
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                End While

        End Select
        ' The string must be exactly "TRUE"; any other stored value leaves the timeline scale
        ' untouched.
        If PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE" Then
            ' Validation is suspended so all three tiers can be changed without being checked
            ' against each other halfway. Resume then checks the final combination.
            Timeline1.SuspendTimescaleValidation()
            Select Case ScheduleMode
                Case ScheduleMode.DayView
                    Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
                    Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
                    Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.HalfHour
                Case ScheduleMode.MonthView
                    Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
                    Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
                    Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
                Case ScheduleMode.WeekView, ScheduleMode.WorkWeek
                    Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
                    Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
                    Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour

            End Select
            Try
                ' A tier combination that fails validation is reported to the user in a warning
                ' box and is not rethrown.
                Timeline1.ResumeTimescaleValidation()
            Catch ex As Exception
                MessageBox.Show(Me, "TIMELINE: An upper tier has less time per tick than one of the tiers below it." & vbLf & "Try the following:" & vbLf & "-Change the value in the tier's interval box." & vbLf & "-Change the number of units you want displayed in the tier's count box.", "TimeLine Sample", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

        If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
            ' The layout file name is the base layout name plus "." and the schedule view name, so
            ' each schedule view can keep its own panel arrangement.
            Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString(), UiPanelManager1)
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Each view button calls setScheduleMode with SavePreference True, so the preferences are
    ''' saved before every switch.
    ''' </summary>
    Private Sub uiBtnDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDay.Click
        setScheduleMode(ScheduleMode.DayView, True)
    End Sub

    Private Sub uiBtnWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnWeek.Click
        setScheduleMode(ScheduleMode.WorkWeek, True)
    End Sub

    Private Sub uiBtnWorkWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnWorkWeek.Click
        setScheduleMode(ScheduleMode.WeekView, True)
    End Sub

    Private Sub uiBtnMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMonth.Click
        setScheduleMode(ScheduleMode.MonthView, True)
    End Sub

    ''' <summary>
    ''' Zooms out by one step in the active view. What a step means depends on the mode and, in the
    ''' schedule, on the current view.
    ''' </summary>
    Private Sub CollapseScheduleView()
        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleMode.WorkWeek

                    ' The last day is dropped and the new count is stored in WorkWeekDaysCount,
                    ' which setScheduleMode later uses when it rebuilds the work week.
                    Schedule1.Dates.RemoveAt(Schedule1.Dates.Count - 1)
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleMode.DayView
                    ' The interval is made one step coarser. SixtyMinutes is the coarsest, so at
                    ' that value nothing changes.
                    Select Case Schedule1.Interval
                        Case Interval.FiveMinutes : Schedule1.Interval = Interval.TenMinutes
                        Case Interval.TenMinutes : Schedule1.Interval = Interval.FifteenMinutes
                        Case Interval.FifteenMinutes : Schedule1.Interval = Interval.TwentyMinutes
                        Case Interval.TwentyMinutes : Schedule1.Interval = Interval.ThirtyMinutes
                        Case Interval.ThirtyMinutes : Schedule1.Interval = Interval.SixtyMinutes
                        Case Interval.SixtyMinutes : Exit Select
                    End Select


                    ' After the row scale changes, the view is scrolled back so that 07:00, the
                    ' start of the working day, stays in view.
                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()

                Case ScheduleMode.MonthView, ScheduleMode.WeekView

                    ' Row height drops by 1 per call and stops once it is 6 or less. Each new
                    ' value is stored under Schedule.RowHeight.
                    If Schedule1.RowHeight <= 6 Then Exit Sub
                    Schedule1.RowHeight = Schedule1.RowHeight - 1
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)

            End Select
        Else
            ' Timeline rows shrink by 5 per call once the height is above 6. IntervalSize shrinks
            ' by 10 only while the result stays above 25; for example, 40 becomes 30, but 35 is
            ' left unchanged.
            If Timeline1.RowHeight <= 6 Then Exit Sub
            Timeline1.RowHeight = Timeline1.RowHeight - 5
            If Timeline1.IntervalSize - 10 > 25 Then Timeline1.IntervalSize = Timeline1.IntervalSize - 10
            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline1.RowHeight)
            ' Refetch is called before Refresh so the items are laid out again at the new sizes.
            Timeline1.Refetch()
            Timeline1.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' The inverse of CollapseScheduleView: adds a work-week day, makes the day interval finer, or
    ''' enlarges the rows.
    ''' </summary>
    Private Sub ExpandScheduleView()
        If ViewModeCurrent = ViewMode.Schedule Then
            Select Case Schedule1.View
                Case ScheduleMode.WorkWeek
                    Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
                    WorkWeekDaysCount = Schedule1.Dates.Count
                    RefreshCalendar()
                Case ScheduleMode.DayView
                    Select Case Schedule1.Interval
                        ' FiveMinutes is the finest interval, so zooming in stops there.
                        Case Interval.FiveMinutes : Exit Select
                        Case Interval.TenMinutes : Schedule1.Interval = Interval.FiveMinutes
                        Case Interval.FifteenMinutes : Schedule1.Interval = Interval.TenMinutes
                        Case Interval.TwentyMinutes : Schedule1.Interval = Interval.FifteenMinutes
                        Case Interval.ThirtyMinutes : Schedule1.Interval = Interval.TwentyMinutes
                        Case Interval.SixtyMinutes : Schedule1.Interval = Interval.ThirtyMinutes
                    End Select

                    Schedule1.EnsureVisible(New TimeSpan(7, 0, 0))
                    Schedule1.Refresh()
                Case ScheduleMode.MonthView, ScheduleMode.WeekView
                    ' Schedule rows grow by 5 per call and stop once the height is 44 or more. For
                    ' example, 40 becomes 45, and the next call makes no change.
                    If Schedule1.RowHeight >= 44 Then Exit Sub
                    Schedule1.RowHeight = Schedule1.RowHeight + 5
                    PreferencesCVP.SetValue("Schedule.RowHeight", Schedule1.RowHeight)
            End Select
        Else
            ' Timeline rows grow by only 1 per call, up to the same limit of 44. IntervalSize
            ' grows by 10 only while the result stays below 1000.
            If Timeline1.RowHeight >= 44 Then Exit Sub
            Timeline1.RowHeight = Timeline1.RowHeight + 1
            If Timeline1.IntervalSize + 10 < 1000 Then Timeline1.IntervalSize = Timeline1.IntervalSize + 10
            PreferencesCVP.SetValue("TimeLine.RowHeight", Timeline1.RowHeight)
            Timeline1.Refetch()
            Timeline1.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Both controls are moved to today, so whichever view is shown next starts on the current
    ''' date.
    ''' </summary>
    Public Sub GoToToday()
        Schedule1.Date = Date.Today

        Timeline1.FirstDate = Date.Today

    End Sub
    ''' <summary>
    ''' Only the schedule moves; the timeline position is left as it is.
    ''' </summary>
    Public Sub MoveNext()
        Schedule1.MoveNext()
    End Sub

    Public Sub MovePrevious()
        Schedule1.MovePrevious()
    End Sub
    ''' <summary>
    ''' Lets the user pick, change or remove the background colour of one date. Colours are stored
    ''' in table 0 of odsDateColors, with the date in Key and the ARGB integer in Value1.
    ''' </summary>
    Private Sub SetDateColor(ByVal CalDate As Date)
        Try


            Dim ColorDefined As Boolean = False
            ' Transparent is the preset colour in the dialog when the date has no stored colour
            ' yet.
            Dim CalendarDate As Color = Color.Transparent
            For Each oRow As DataRow In odsDateColors.Tables(0).Rows
                ' The time part of CalDate is dropped, and the Key is parsed back to a date, so a
                ' row matches whatever time of day was passed in.
                If Convert.ToDateTime(oRow.Item("Key")) = CalDate.Date Then
                    CalendarDate = Color.FromArgb(Convert.ToInt32(oRow.Item("Value1")))
                    Exit For
                End If
            Next

            Dim oColor As New System.Windows.Forms.ColorDialog
            oColor.Color = CalendarDate

            oColor.FullOpen = False
            oColor.AnyColor = True
            oColor.SolidColorOnly = True


            If oColor.ShowDialog() = DialogResult.OK Then
                Console.WriteLine(oColor.Color)
                ColorDefined = True
                Dim RowFound As Boolean = False
                For Each oRow As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(oRow.Item("Key")) = CalDate.Date Then
                        RowFound = True
                        ' An existing row is updated in place, so each date keeps at most one
                        ' colour row.
                        oRow.Item("Value1") = oColor.Color.ToArgb()
                        Exit For
                    End If
                Next
                If RowFound = False Then
                    Dim oNewRow As DataRow = odsDateColors.Tables(0).NewRow
                    ' New keys are written as short date strings and later read back with
                    ' Convert.ToDateTime, so the lookups depend on the current culture's date
                    ' format.
                    oNewRow.Item("Key") = CalDate.ToShortDateString
                    oNewRow.Item("Value1") = oColor.Color.ToArgb()
                    odsDateColors.Tables(0).Rows.Add(oNewRow)
                End If

            Else

                ' A cancelled dialog offers removal only when the date already has a colour.
                ' ColorDefined is set even if the user then answers No, so the table is still
                ' saved.
                Dim FoundRow As Boolean = False
                For Each oRow As DataRow In odsDateColors.Tables(0).Rows
                    If Convert.ToDateTime(oRow.Item("Key")) = CalDate.Date Then
                        FoundRow = True
                        Exit For
                    End If
                Next
                If FoundRow Then
                    ColorDefined = True
                    If MessageBox.Show("Do you want to remove the dates color?                        ", "Date Color", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        For Each oRow As DataRow In odsDateColors.Tables(0).Rows
                            If Convert.ToDateTime(oRow.Item("Key")) = CalDate.Date Then
                                ' The loop exits straight after Delete, and the back colour is
                                ' cleared in both the schedule and the day view so neither keeps
                                ' showing the removed colour.
                                oRow.Delete()
                                Schedule1.SetDateBackColor(CalDate, System.Drawing.Color.Empty)
                                ScheduleDayView.SetDateBackColor(CalDate, System.Drawing.Color.Empty)
                                Exit For
                            End If
                        Next

                    End If
                End If
            End If


            If ColorDefined Then
                ' AcceptChanges commits the edits and drops deleted rows before WriteXml stores
                ' the table in the date-colour file.
                odsDateColors.Tables(0).AcceptChanges()
                odsDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
                RefreshCalendar()
                Dim oDateRange1 As Janus.Windows.Schedule.DateRange
                Schedule1.SelectedDays = oDateRange1
            End If
        Catch ex As Exception
            ' Errors are logged under the name SetDayColor, not the method's own name.
            LogError.Write(ex, "SetDayColor")
        End Try
    End Sub

    ''' <summary>
    ''' Wraps one date-range filter on the given custom entity field in a FilterClause and returns
    ''' it through the IFilterCriteria interface, with UseShortDateTime turned on.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As CustomEntityFieldDescriptor, ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria
        Dim oDateCriteria As DateFilterCriteria
        Dim oClause As FilterClause = Nothing
        oDateCriteria = New DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)
        oDateCriteria.UseShortDateTime = True
        oClause = New FilterClause(New IFilterCriteria() {oDateCriteria})
        Return oClause
    End Function

    ''' <summary>
    ''' Has the signature of a custom entity item event handler, so it can be attached to such
    ''' events. It only calls RefreshCalendar and logs any error without rethrowing it.
    ''' </summary>
    Private Sub RefreshCalendarCustomSubEntity(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)
        Try
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "RefreshCalendarCustomSubEntity")
        End Try
    End Sub

End Class
