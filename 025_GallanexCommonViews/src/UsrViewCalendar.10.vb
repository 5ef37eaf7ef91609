' Handles user interaction in a calendar view control: deleting with the keyboard, moving between
' dates, rescheduling by drag and drop, and timeline edits of appointments whose Tag holds an
' activity, contact, event entry or custom sub-entity. Schedule1 and ScheduleDayView mirror each
' other's selected days through paired SelectedDaysChanged handlers. Each handler assigns only
' when the dates differ, so the echo it causes in the other control stops there. The month
' calendar, the month and year combo boxes and a header label in the host window follow the
' schedule's date range. SyncCalendarDropDowns detaches the combo handlers while it sets the
' combos, so setting them in code does not move the calendar. Contact, event-entry and custom
' sub-entity items are treated as read-only in the delete and timeline paths, while edited
' activities are saved and shown again.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports System.Drawing
Imports Gallanex.Xtreme
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Janus.Windows.UI.Dock
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Email
Imports Act.Framework.CalendarDelegates

Imports Act.UI.Core
Imports Act.Framework.Contacts
Imports Gallanex.Common.GeneralTypes

Imports Google.GData.Calendar
Imports Janus.Windows.GridEX
Imports FilterOperator = Act.Framework.Items.FilterOperator
Imports System.Net.Mail
Imports Gallanex.Common.DocEngine
Imports System.Drawing.Printing
Imports Gallanex.Common.Dashboards
Imports Act.Framework.Calendars
Imports Act.Framework.Forms
Imports Act.Framework.Users
Imports Act.Framework.Enums.Folder
Imports Google.GData.Extensions
Imports Gallanex.Common.GeneralTypes.CustomTypes
Imports Gallanex.Common.Forms.Forms
Imports System.Data
Imports Act.Framework.Enums.File
Imports Act.Framework.Enums.Grids
Imports Janus.Windows.TimeLine
Imports Act.Framework.Activities

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Schedule Events"

    ''' <summary>
    ''' Acts on the first selected appointment when Delete is pressed. A contact-tagged appointment
    ''' sets e.Handled so the control does not process the key itself. Only appointments whose Tag
    ''' is not a contact, event entry or custom sub-entity are cast to Activity and passed, with the
    ''' appointment, to ClearActivity. Exceptions are logged and not rethrown.
    ''' </summary>
    Private Sub Schedule1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Schedule1.KeyDown
        Try
            ' When nothing is selected nothing happens, and the index 0 used below depends on this
            ' check.
            If CType(sender, Schedule).SelectedAppointments.Count > 0 Then
                Dim selectedAppointment As ScheduleAppointment = CType(sender, Schedule).SelectedAppointments(0)
                'if user is pressing the delete key and the selected appointment is an activity, clear it
                If e.KeyData = Keys.Delete Then
                    If TypeOf (CType(sender, Schedule).SelectedAppointments.Item(0).Tag) Is Contact Then
                        e.Handled = True
                    Else
                        ' The grantor starts as the one for the current user's own contact record.
                        ' In USER column mode it is replaced by the grantor for the schedule's
                        ' current owner, and the owner's Key must parse as a Guid or the Catch
                        ' logs the failure.
                        Dim CDG As CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord().ID)

                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                            Case "USER"
                                If Not CType(sender, Schedule).CurrentOwner Is Nothing Then
                                    CDG = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Schedule).CurrentOwner.Key))
                                Else
                                    CDG = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord().ID)
                                End If

                            Case "RESOURCE"

                            Case "TYPE"


                            Case "PRIORITYNAME"

                        End Select

                    End If

                    If Not TypeOf selectedAppointment.Tag Is Contact AndAlso Not TypeOf selectedAppointment.Tag Is EventEntry AndAlso Not TypeOf selectedAppointment.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                        Dim sAlwaysAcceptACT As String = PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept")
                        Dim blnAlwaysAcceptACT As Boolean = sAlwaysAcceptACT = "TRUE"

                        Dim oActivity As Activity
                        ' The exclusions above leave Activity as the expected Tag type; any other
                        ' type makes CType throw, and the Catch logs it.
                        oActivity = CType(selectedAppointment.Tag, Activity)
                        Me.ClearActivity(oActivity, selectedAppointment)
                    End If

                End If

            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Schedule1_KeyDown")
        End Try

    End Sub

    Private Sub Schedule1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.MouseHover
    End Sub


#End Region

#Region "Calendar Code"

    ''' <summary>
    ''' Writes a "Calendar: " heading into the host window's control named viewBarLabel, found by
    ''' searching the host application's controls. A one-day range shows Schedule1.Date as a long
    ''' date. Otherwise the start and end are shown with the "M" month-day pattern, for example
    ''' "Calendar: March 3 - March 9" in an English culture. A missing label is skipped and errors
    ''' are swallowed. The label is typed As Object, so .Text is resolved at run time.
    ''' </summary>
    Public Sub SyncACTHeaderDates()
        Try

            ' Both ends are compared as Date values, so equality means the range covers a single
            ' day.
            If CType(Schedule1.DateRange.Start, Date) = CType(Schedule1.DateRange.End, Date) Then

                Dim viewBarLabel As Object = ACTAPPFunctions.FindControlByName("viewBarLabel", DirectCast(Me.HostApplication, Control))
                If Not viewBarLabel Is Nothing Then
                    viewBarLabel.Text = "Calendar: " & Schedule1.Date.ToLongDateString
                End If
            Else

                Dim viewBarLabel As Object = ACTAPPFunctions.FindControlByName("viewBarLabel", DirectCast(Me.HostApplication, Control))
                If Not viewBarLabel Is Nothing Then
                    viewBarLabel.Text = "Calendar: " & Schedule1.DateRange.Start.ToString("M") & " - " & CType(Schedule1.DateRange.End, Date).ToString("M")
                End If
            End If

        Catch ex As System.Exception
            'DONT LOG ERROR

        End Try
    End Sub

    ''' <summary>
    ''' Moves the month calendar to the month picked in the month combo and keeps the year. Index
    ''' 0..11 maps to month 1..12. The offset is selected month minus current month. For example,
    ''' current June (6) and index 2 (March, 3) give AddMonths(-(6-3)) = -3. AddMonths clamps the
    ''' day to the target month's length, so 31 May moved to April becomes 30 April.
    ''' </summary>
    Private Sub UiCboMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim newDate As Date
            newDate = calendar1.CurrentDate

            ' The + 1 matches FillMonthList, which adds January at index 0.
            Dim cboMonthIndex As Integer = DirectCast(sender, ComboBox).SelectedIndex + 1

            Select Case CType(calendar1.CurrentDate, Date).Month
                Case Is = cboMonthIndex
                    'NOTHING TO DO
                Case Is > cboMonthIndex
                    newDate = calendar1.CurrentDate.AddMonths(-(CType(calendar1.CurrentDate, Date).Month - (sender.selectedindex + 1)))
                Case Is < cboMonthIndex
                    newDate = calendar1.CurrentDate.AddMonths(-(CType(calendar1.CurrentDate, Date).Month - (sender.selectedindex + 1)))
            End Select

            ' FirstMonth is assigned only when the month really changed, so picking the current
            ' month causes no redraw.
            If CType(calendar1.CurrentDate, Date).Month <> newDate.Month Then
                calendar1.FirstMonth = newDate
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Moves the month calendar to the year picked in the year combo and keeps the month. The
    ''' offset is the chosen item minus the current year. FillYearList stores the items as Integer
    ''' years, so with current year Y and item Y-2 the call is AddYears(-2). AddYears maps 29
    ''' February onto 28 February in a non-leap year.
    ''' </summary>
    Private Sub UiCboYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim newDate As Date
            newDate = calendar1.CurrentDate

            Dim cboYearIndex As Integer = DirectCast(sender, ComboBox).SelectedIndex


            Select Case CType(calendar1.CurrentDate, Date).Year
                Case Is = cboYearIndex
                    'NOTHING TO DO
                Case Is > cboYearIndex
                    newDate = calendar1.CurrentDate.AddYears(-(CType(calendar1.CurrentDate, Date).Year - sender.SelectedItem))
                Case Is < cboYearIndex
                    newDate = calendar1.CurrentDate.AddYears(-(CType(calendar1.CurrentDate, Date).Year - sender.SelectedItem))
            End Select

            ' As with the month combo, FirstMonth is assigned only when the year differs.
            If CType(calendar1.CurrentDate, Date).Year <> newDate.Year Then
                calendar1.FirstMonth = newDate
            End If

        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets both combos to match CalendarDate. Their SelectedIndexChanged handlers are removed
    ''' first and re-added afterwards. Without that, each assignment would fire the navigation
    ''' handlers and move the calendar again.
    ''' </summary>
    Public Sub SyncCalendarDropDowns(ByVal CalendarDate As Date)
        Try
            RemoveHandler Me.UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            RemoveHandler Me.UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged

            ' With the twelve items from FillMonthList, December fails this test (12 is not > 12)
            ' and takes the Else branch. That branch selects the last index, 11, which is again
            ' December.
            If Me.UiCboMonth.Items.Count > CalendarDate.Month Then
                Me.UiCboMonth.SelectedIndex = CalendarDate.Month - 1
                ' SelectedItem matches the Integer years that FillYearList added, so
                ' CalendarDate.Year is compared as an Integer.
                Me.UiCboYear.SelectedItem = CalendarDate.Year
            Else
                Me.UiCboMonth.SelectedIndex = Me.UiCboMonth.Items.Count - 1
                Me.UiCboYear.SelectedItem = CalendarDate.Year
            End If
            AddHandler Me.UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            AddHandler Me.UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SyncCalendarDropDowns")
        End Try

    End Sub

    ''' <summary>
    ''' Copies Schedule1's first selected day into ScheduleDayView.Date only when they differ, which
    ''' stops the reverse handler from looping back. The task list is reloaded only when its panel
    ''' is the one selected in its panel group.
    ''' </summary>
    Public Sub Schedule1_SelectedDaysChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.SelectedDaysChanged
        Try
            If Not Schedule1 Is Nothing And Not ScheduleDayView Is Nothing Then
                If Not ScheduleDayView.Date = Schedule1.SelectedDays.Start.Date Then
                    ScheduleDayView.Date = Schedule1.SelectedDays.Start.Date
                    If uiPanelGridExTasks.ParentGroup.SelectedPanel.Name = uiPanelGridExTasks.Name Then
                        Me.RefreshTaskList(True)
                    End If
                End If
            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Schedule1_SelectedDaysChanged")
        End Try

    End Sub

    ''' <summary>
    ''' This is the reverse of Schedule1_SelectedDaysChanged. Here the whole SelectedDays range is
    ''' copied into Schedule1 when the first days differ.
    ''' </summary>
    Public Sub ScheduleDayView_SelectedDaysChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScheduleDayView.SelectedDaysChanged
        Try
            If Not Schedule1 Is Nothing And Not ScheduleDayView Is Nothing Then
                If Not Schedule1.SelectedDays.Start.Date = ScheduleDayView.SelectedDays.Start.Date Then
                    Schedule1.SelectedDays = ScheduleDayView.SelectedDays
                End If
            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ScheduleDayView_SelectedDaysChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the task list on an owner change only when the filter preference reads "TRUE",
    ''' compared without regard to case through ToUpper. A missing preference value makes ToUpper
    ''' throw, and the Catch logs it.
    ''' </summary>
    Public Sub Schedule1_CurrentOwnerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.CurrentOwnerChanged
        Try
            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter").ToUpper = "TRUE" Then
                RefreshTaskList(False)
            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Schedule1_OwnersChanged")
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only where it is attached with AddHandler. It
    ''' rebuilds the whole calendar on each date change.
    ''' </summary>
    Public Sub schedule1_DatesChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshCalendar()
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "schedule1_DatesChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Adds 41 Integer years, from 20 before to 20 after the calendar's current year inclusive, and
    ''' then selects the system clock's current year. Storing Integers lets SelectedItem assignments
    ''' with Integer years find their match.
    ''' </summary>
    Private Sub FillYearList()
        Try
            UiCboYear.Items.Clear()
            For i As Integer = Convert.ToInt16(calendar1.CurrentDate.Year) - 20 To calendar1.CurrentDate.Year + 20 Step 1
                UiCboYear.Items.Add(i)
            Next
            UiCboYear.SelectedItem = Now.Year
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FillYearList")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the twelve localized full month names in order and selects the system clock's month, so
    ''' each index is the month number minus one.
    ''' </summary>
    Private Sub FillMonthList()
        Try
            UiCboMonth.Items.Clear()
            For i As Integer = 1 To 12 Step 1
                UiCboMonth.Items.Add(MonthName(i, False))
            Next
            UiCboMonth.SelectedIndex = Now.Month - 1
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FillMonthList")
        End Try

    End Sub

    ''' <summary>
    ''' Advances the schedule by one step of its current view; failures are ignored.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        Try
            Schedule1.MoveNext()
        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Steps the schedule back by one unit of its current view; failures are ignored.
    ''' </summary>
    Private Sub uiBtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPrevious.Click
        Try
            Schedule1.MovePrevious()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Highlights the day under the pointer during a drag. Earlier highlight exceptions are cleared
    ''' first, so only one day is coloured at a time. Each move then adds a new working-hour
    ''' exception for that day.
    ''' </summary>
    Private Sub calendar1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragOver
        Try
            calendar1.WorkingHourSchema.Exceptions.Clear()
            e.Effect = DragDropEffects.All

            Dim dayOfMonth As Date
            dayOfMonth = calendar1.GetDateAt()
            ' GetDateAt returns the default Date when the pointer is not over a day, and comparing
            ' to Nothing tests for that default.
            If dayOfMonth <> Nothing Then
                Dim whexDay = New Janus.Windows.Schedule.WorkingHourException(dayOfMonth)
                whexDay.HourRange.FormatStyle.BackColor = SystemColors.Highlight
                calendar1.WorkingHourSchema.Exceptions.Add(whexDay)
            End If

        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "calendar1_DragOver")
        End Try

    End Sub

    ''' <summary>
    ''' Moves every selected activity in Schedule1 to the day it was dropped on, using
    ''' UpdateActivityOccurDate. TryCast skips selections whose Tag is not an Activity. The whole
    ''' calendar is then rebuilt.
    ''' </summary>
    Private Sub calendar1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragDrop
        Try
            Dim oActivity As Activity

            Dim dayOfMonth As Date
            dayOfMonth = calendar1.GetDateAt()

            ' Dropping outside any day, shown by the default Date, changes nothing.
            If dayOfMonth = Nothing Then
                Exit Sub
            End If

            For Each schAppointment As ScheduleAppointment In Schedule1.SelectedAppointments

                oActivity = TryCast(schAppointment.Tag, Activity)

                If Not oActivity Is Nothing Then
                    Gallanex.Common.Classes.Activities.UpdateActivityOccurDate(oActivity, dayOfMonth)
                End If
            Next

            RefreshCalendar()

        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Schedule1_AppointmentChanging")
        End Try
        ' Sits after the Try block, so it also runs when an exception has been caught, removing
        ' the drag highlight.
        calendar1.WorkingHourSchema.Exceptions.Clear()
    End Sub

    ''' <summary>
    ''' In week or work-week view, double-clicking the month calendar switches the schedule to day
    ''' view.
    ''' </summary>
    Private Sub calendar1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.DoubleClick

        If Schedule1.View = ScheduleView.Week Or Schedule1.View = ScheduleView.WorkWeek Then
            setScheduleMode(ScheduleMode.DayView, True)
        End If

    End Sub

    Private Sub calendar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.Click
        Try

            ' Runs only in work-week view with multiple-day selection, replacing the clicked date
            ' with the full Monday-to-Sunday week around it.
            If Schedule1.View = ScheduleView.WorkWeek Then

                If calendar1.SelectionStyle = CalendarSelectionStyle.MultipleDays Then

                    Dim dropDate As Date
                    dropDate = calendar1.GetDateAt()

                    ' AddDays(-DayOfWeek) steps back to Sunday, and adding 1 to 7 gives Monday
                    ' through the following Sunday. For example, a Wednesday (DayOfWeek 3) steps
                    ' back 3 days, then adds 1 to reach Monday. A clicked Sunday is first moved
                    ' back a week, so the selected week ends on it.
                    If dropDate.DayOfWeek = System.DayOfWeek.Sunday Then dropDate = dropDate.AddDays(-7)
                    Dim mondayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(1)
                    Dim tuesdayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(2)
                    Dim wednesdayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(3)
                    Dim thursdayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(4)
                    Dim fridayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(5)
                    Dim saturdayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(6)
                    Dim sundayOfWeek As Date = dropDate.AddDays(-dropDate.DayOfWeek).AddDays(7)

                    ' The selection style is changed while SelectedDates is assigned and then set
                    ' back to MultipleDays.
                    calendar1.SelectionStyle = CType(3, CalendarSelectionStyle)

                    calendar1.SelectedDates = New Date() {mondayOfWeek, tuesdayOfWeek, wednesdayOfWeek, thursdayOfWeek, fridayOfWeek, saturdayOfWeek, sundayOfWeek}

                    calendar1.SelectionStyle = CalendarSelectionStyle.MultipleDays

                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Applies a drag or resize on the timeline to the activity behind the item, or cancels it.
    ''' Host application handlers are detached first and re-attached in Finally, so they come back
    ''' on every path. Contact, event entry and custom sub-entity items cannot be changed. A cleared
    ''' activity must be uncleared through a prompt; any answer other than Yes cancels the change.
    ''' The saved activity is then shown again.
    ''' </summary>
    Public Sub Timeline_ItemChanging(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeCancelEventArgs) Handles Timeline.TimeLineItemChanging
        Try
            RemoveHostAppplicationHandlers()
            If TypeOf e.Item.Tag Is Contact Then
                e.Cancel = True

            ElseIf TypeOf e.Item.Tag Is EventEntry Then
                e.Cancel = True
            ElseIf TypeOf e.Item.Tag Is CustomSubEntityGallanex Then
                e.Cancel = True
            Else
                Dim oActivity As Activity
                oActivity = CType(e.Item.Tag, Activity)

                ' A Tag of Nothing is reported to the user as an activity deleted by its
                ' organizer.
                If oActivity Is Nothing Then
                    MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.None)
                    e.Cancel = True
                Else

                    Dim bAllowAccess As Boolean = False
                    If oActivity.IsCleared Then
                        If Gallanex.Common.Classes.Activities.UnClearActivity(HostApplication, oActivity) = DialogResult.Yes Then
                            bAllowAccess = True
                        Else
                            e.Cancel = True
                        End If
                    Else
                        If oActivity.IsLoggedUserOrganizer Then
                            bAllowAccess = True
                        Else
                            bAllowAccess = True
                        End If
                    End If

                    If bAllowAccess Then
                        ' This is captured from the item before the activity is changed and
                        ' decides the timeless handling below.
                        Dim blnSpanDays As Boolean = (e.Item.Duration.TotalDays >= 1)

                        Dim dtEndDate As Date
                        ' Duration sets only the end, and StartDate only the start. TimeSpan moves
                        ' the whole item: the start takes the proposed value and the end is placed
                        ' DurationValue ticks later, keeping the length.
                        Select Case e.PropertyChanged
                            Case ItemChange.Duration
                                oActivity.OccurEndTime = e.ProposedValue
                            Case ItemChange.StartDate
                                oActivity.OccurTime = e.ProposedValue
                            Case ItemChange.TimeSpan
                                dtEndDate = e.ProposedValue.addticks(oActivity.DurationValue)
                                oActivity.OccurTime = e.ProposedValue
                                oActivity.OccurEndTime = dtEndDate
                        End Select

                        ' This keeps the end no earlier than the start, so a backwards resize
                        ' leaves a zero-length activity.
                        If oActivity.OccurTime > oActivity.OccurEndTime Then
                            oActivity.OccurEndTime = oActivity.OccurTime
                        End If


                        ' An activity is timeless exactly when the item spans one day or more. For
                        ' example, 26 hours gives 1.08 TotalDays and makes it timeless. If a
                        ' timeless item is shortened below a day, say to 3 hours, it becomes
                        ' timed, and its end is set to the start plus those 3 hours.
                        If oActivity.IsTimeless Then
                            If blnSpanDays = False Then
                                oActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
                                oActivity.OccurEndTime = oActivity.OccurTime.AddTicks(e.Item.Duration.Ticks)
                            Else
                                oActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
                            End If
                        ElseIf oActivity.IsTimeless <> (e.Item.Duration.TotalDays >= 1) Then
                            oActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
                        End If

                        ' Update is called only when the changes above really altered the
                        ' activity.
                        If oActivity.IsDirty Then
                            oActivity.Update()

                            ' A non-recurring activity shared by more than one user triggers a
                            ' full RefreshCalendar. Otherwise the single appointment is removed
                            ' and added again to show its new times.
                            If oActivity.RecurPeriod = ActivityRecurPeriod.None And
                                    Gallanex.Common.Classes.Activities.GetUsers(Me.HostFramework, oActivity).Count > 1 Then
                                RefreshCalendar()
                            Else
                                RemoveActivityFromSchedule(oActivity)
                                AddActivityToSchedule(oActivity)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Timeline_ItemChanging")
        Finally
            AddHostAppplicationHandlers()
        End Try
    End Sub

End Class
