' Handles calendar editing and navigation for the calendar user control: keyboard copy and paste
' of activities, keeping the month view Schedule1, the day view ScheduleDayView, the small month
' calendar calendar1, the month and year drop-downs and the host header label on the same dates,
' drag-and-drop rescheduling, and saving timeline edits back to their Activity. The clipboard is
' the only channel between copy and paste, and it carries an activity GUID as plain text. Several
' handlers are detached and reattached around programmatic changes so that one control's update
' does not raise the other control's event and bounce back. After data changes, RefreshCalendar
' redraws the schedules and RefreshTaskList reloads the task panel.
Imports Act.Framework
Imports Act.Framework.Activities

Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.Shared.Data
Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.UI.Mail
Imports Gallanex.Common.UI.Dialogs
Imports Gallanex.Common.Toolkit

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule

Imports System.Windows.Forms
Imports System.Drawing.Printing



Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Keyboard Events"

    ''' <summary>
    ''' Serves both schedules, so sender decides which one's selection is read. With an appointment
    ''' selected, Ctrl+C copies and Ctrl+V pastes with no target day. With nothing selected, Ctrl+V
    ''' pastes onto the first selected day of Schedule1. Any exception is logged rather than raised
    ''' to the UI.
    ''' </summary>
    Private Sub Schedules_KeyUp(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Schedule1.KeyUp, ScheduleDayView.KeyUp
        Try
            Dim sched As Schedule = sender

            If sched.SelectedAppointments.Count > 0 Then
                Dim appointment As ScheduleAppointment = sched.SelectedAppointments.Item(0)


                ' The equality test needs Ctrl held on its own, so Ctrl+Shift or Ctrl+Alt
                ' combinations do nothing here.
                If Control.ModifierKeys = Keys.Control Then

                    Select Case e.KeyCode

                        Case Keys.X
                        ' Ctrl+C puts the selected appointment's activity GUID on the clipboard as
                        ' text; if the tag is not an Activity the CType throws and the catch below
                        ' logs it.
                        Case Keys.C
                            ' COPY activity ID onto clipboard so when I paste it in same calendar I can 
                            ' create new instance of activity
                            Dim activity As Activity = CType(appointment.Tag, Activity)
                            Clipboard.SetDataObject(activity.ActivityId.ToString())
                        ' Pasting while an appointment is selected passes Nothing as the day, so
                        ' ActivityDuplicate leaves the duplicate on its original date.
                        Case Keys.V

                            If Clipboard.ContainsText() Then
                                Dim objClipboardDataObject As System.Windows.Forms.IDataObject = Clipboard.GetDataObject()

                                If objClipboardDataObject.GetDataPresent(DataFormats.Text) Then
                                    ActivityDuplicate(objClipboardDataObject.GetData(DataFormats.Text).ToString(), Nothing)
                                End If
                            End If


                    End Select

                End If

            Else

                ' PASTE
                If Control.ModifierKeys = Keys.Control Then
                    Select Case e.KeyCode

                        ' With no appointment selected, the paste targets the start of Schedule1's
                        ' selected days, even when the key came from the day view.
                        Case Keys.V

                            If Clipboard.ContainsText() Then
                                Dim objClipboardDataObject As System.Windows.Forms.IDataObject = Clipboard.GetDataObject()

                                If objClipboardDataObject.GetDataPresent(DataFormats.Text) Then
                                    ActivityDuplicate(objClipboardDataObject.GetData(DataFormats.Text).ToString(), Schedule1.SelectedDays.Start)
                                End If
                            End If

                    End Select
                End If

            End If


        Catch ex As Exception
            LogError.Write(ex, "Schedules_KeyUP")
        End Try
    End Sub


    ''' <summary>
    ''' Duplicates the activity whose GUID text is given, then, when selectedDay is not the default
    ''' Date, moves CurrentActivity to that day at the same time of day. Callers pass Nothing to
    ''' skip the move; for a Date parameter that is the type's default value, which the Date.Compare
    ''' below tests for.
    ''' </summary>
    Private Sub ActivityDuplicate(ByVal ActivityID As String, ByVal selectedDay As Date)
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Clipboard text that SQL.IsGUID rejects is ignored silently, so pasting ordinary text
            ' does nothing.
            If SQL.IsGUID(ActivityID) Then
                Dim dActivity As Activity = Nothing
                ' An ID that no longer resolves to an activity returns early, before anything is
                ' duplicated or refreshed.
                dActivity = Classes.Activities.GetActivityByGuid(HostFramework, New Guid(ActivityID.ToString()), CType(1, FirstInstanceRestriction), True)

                If dActivity Is Nothing Then
                    Return
                End If

                Classes.Activities.DuplicateActivity(HostApplication, HostFramework, dActivity, False)
                RefreshCalendar()

                ' CurrentActivity is read after the first refresh. The move is only attempted when
                ' it is set and a target day was given.
                If Not CurrentActivity Is Nothing Then
                    ' Move the duplicate to the selected day, keeping its time of day and duration
                    If Date.Compare(selectedDay, Nothing) <> 0 Then
                        ' Duration is taken before StartTime changes. For example, 10:30–11:15
                        ' pasted onto another day becomes 10:30–11:15 on that day, with the same
                        ' 45 minutes.
                        Dim duration As TimeSpan = CurrentActivity.EndTime - CurrentActivity.StartTime
                        CurrentActivity.StartTime = selectedDay.Date + CurrentActivity.StartTime.TimeOfDay
                        CurrentActivity.EndTime = CurrentActivity.StartTime + duration
                        CurrentActivity.Update()
                    End If

                End If

                ' A second refresh is needed so the moved times are shown; the first one ran
                ' before the move.
                RefreshCalendar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Calendar:ActivityDuplicate")
        End Try
    End Sub

#End Region

#Region "Calendar Dates Sync'ed with ACT Header "

    ''' <summary>
    ''' Writes the visible date range into the host's "viewBarLabel" control: a long date for a
    ''' one-day range, otherwise "start - end". Any failure, including a missing Text member on the
    ''' found object, is swallowed.
    ''' </summary>
    Public Sub SyncACTHeaderDates()
        Try
            ' Syncronize the ACT HEADER Date Calendar selection is done in Current Date

            If Schedule1.DateRange.Start = Schedule1.DateRange.End Then
                ' oView is typed as Object, so the Text assignment below is late-bound.
                Dim oView As Object = ACTAPPFunctions.FindControlByName("viewBarLabel", HostApplication)
                If Not oView Is Nothing Then
                    oView.Text = "Calendar: " + Schedule1.Date.ToLongDateString()
                End If
            Else
                Dim oView As Object = ACTAPPFunctions.FindControlByName("viewBarLabel", HostApplication)
                If Not oView Is Nothing Then
                    ' The "M" format gives the culture's month-and-day pattern, with no year.
                    oView.Text = "Calendar: " + Schedule1.DateRange.Start.ToString("M") + " - " + Schedule1.DateRange.End.ToString("M")
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub


#End Region

#Region "Year/ Month- SelectedIndex Events Handlers when calendar control day selction changes"

    ''' <summary>
    ''' Moves calendar1 to the month picked in the month drop-down and keeps the year of its current
    ''' date. Exceptions are swallowed.
    ''' </summary>
    Private Sub UiCboMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim FirstMonth As Date = calendar1.CurrentDate

            Dim Month As Integer = CType(sender, System.Windows.Forms.ComboBox).SelectedIndex + 1 ' +1 because month index will be 0 -11  and not 1-12
            Select Case calendar1.CurrentDate.Month
                Case Month 'this will never happen
                Case Is > Month
                    ' Both branches use the same offset, AddMonths(selected − current). For
                    ' example, current month 3 and July picked (index 6, month 7) gives
                    ' AddMonths(4); picking January from month 3 gives AddMonths(−2).
                    FirstMonth = calendar1.CurrentDate.AddMonths(-((calendar1.CurrentDate.Month() - (sender.selectedindex + 1))))
                Case Is < Month
                    FirstMonth = calendar1.CurrentDate.AddMonths(-((calendar1.CurrentDate.Month() - (sender.selectedindex + 1))))
            End Select

            ' FirstMonth is only assigned when the month actually changes, so an unchanged pick
            ' does not reposition the calendar.
            If calendar1.CurrentDate.Month <> FirstMonth.Month Then
                calendar1.FirstMonth = FirstMonth
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Moves calendar1 by whole years to the year held in the selected item of the year drop-down.
    ''' Items are Integers added by FillYearList, and exceptions are swallowed.
    ''' </summary>
    Private Sub UiCboYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)


        Try
            Dim FirstMonth As Date = calendar1.CurrentDate

            Dim Year As Integer = CType(sender, System.Windows.Forms.ComboBox).SelectedIndex

            Select Case calendar1.CurrentDate.Year()
                Case Year 'this will never happen

                Case Is > Year
                    ' The offset is computed from SelectedItem, the year value itself:
                    ' AddYears(selected year − current year). For example, picking the item three
                    ' above the current year adds three years.
                    FirstMonth = calendar1.CurrentDate.AddYears(-((calendar1.CurrentDate.Year() - sender.SelectedItem)))
                Case Is < Year
                    FirstMonth = calendar1.CurrentDate.AddYears(-((calendar1.CurrentDate.Year() - sender.SelectedItem)))
            End Select

            If calendar1.CurrentDate.Year <> FirstMonth.Year Then
                calendar1.FirstMonth = FirstMonth
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the month and year drop-downs to CalendarDate without letting their
    ''' SelectedIndexChanged handlers move calendar1 again. Detaching before the change and
    ''' reattaching after it is what prevents that loop; RemoveHandler has no effect if the handler
    ''' was not attached.
    ''' </summary>
    Public Sub SyncCalendarDropDowns(ByVal CalendarDate As Date)

        Try
            ' To avoid Selection changed to fire

            RemoveHandler UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            RemoveHandler UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged


            ' Synch the drop downs if the calendar control users the prev/next buttons 
            If UiCboMonth.Items.Count > CalendarDate.Month Then
                ' With the twelve items from FillMonthList, months 1–11 take the first branch, and
                ' December takes the else branch, which also lands on index 11.
                UiCboMonth.SelectedIndex = CalendarDate.Month() - 1
                ' The year is matched against the boxed Integers in the list, so it is only found
                ' when it lies within the ±20-year range built by FillYearList.
                UiCboYear.SelectedItem = CalendarDate.Year()
            Else
                UiCboMonth.SelectedIndex = UiCboMonth.Items.Count - 1
                UiCboYear.SelectedItem = CalendarDate.Year()
            End If

            ' Enable the event handlers
            AddHandler UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            AddHandler UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged


        Catch ex As Exception
            LogError.Write(ex, "SyncCalendarDropDowns")
        End Try

    End Sub

#End Region

#Region "Schedule1_(MonthView) SelectedDaysChanged "

    ''' <summary>
    ''' Keeps the day view on the first day selected in the month view and copies the whole
    ''' selection across, then reloads the task list. The task list reloads even when the dates
    ''' already matched.
    ''' </summary>
    Public Sub Schedules_SelectedDaysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Schedule1.SelectedDaysChanged

        Try

            Dim sched As Schedule = sender

            If Not sched Is Nothing And Not ScheduleDayView Is Nothing Then

                If Date.Compare(ScheduleDayView.Date, sched.SelectedDays.Start.Date) <> 0 Then
                    ' Then I make sure it has the same date ranges selection as Schedule1

                    ' Then I make sure that,its day view schedule.Date is the same as Schedule1 Days selected SelectedDAY
                    RemoveHandler ScheduleDayView.SelectedDaysChanged, AddressOf ScheduleDayView_SelectedDaysChanged
                    ' The day view's own change handler is detached around these two assignments
                    ' so it does not write the selection back into Schedule1 and raise this
                    ' handler again.
                    ScheduleDayView.Date = sched.SelectedDays.Start.Date
                    ScheduleDayView.SelectedDays = sched.SelectedDays
                    AddHandler ScheduleDayView.SelectedDaysChanged, AddressOf ScheduleDayView_SelectedDaysChanged

                End If

                ' I refrseh the task list panel
                RefreshTaskList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedules_SelectedDaysChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the task panel only while it is the selected panel in its group. It collects the IDs
    ''' of activities starting on Schedule1's selected day, skips contacts and
    ''' CustomSubEntityGallanex items, and passes them, with the "show cleared" preference, to
    ''' GetActivitiesCalenderGUIDS.
    ''' </summary>
    Private Sub RefreshTaskList()
        Try
            ' REFRESH One of the panels  right panel for the task list
            If Not uiPanelGridExTasks.ParentGroup Is Nothing Then
                If uiPanelGridExTasks.ParentGroup.SelectedPanel.Name = uiPanelGridExTasks.Name() Then
                    ' Get All schedule1 appointments 
                    Dim activityIDArray(Schedule1.Appointments.Count()) As Guid
                    ' activityIDArray has Count()+1 slots, because a VB array bound is an upper
                    ' index. Slots for appointments that are skipped or on other days stay
                    ' Guid.Empty.
                    Dim activityID As Integer
                    For Each app As ScheduleAppointment In Schedule1.Appointments()

                        ' The appointment's start date is compared with SelectedDays.Start as it
                        ' stands, time part included, so a match needs Start to be exactly
                        ' midnight of that day.
                        If Date.Compare(app.StartTime.Date(), Schedule1.SelectedDays.Start()) = 0 Then

                            If TypeOf app.Tag() Is Act.Framework.Contacts.Contact Then
                            ElseIf TypeOf app.Tag() Is Gallanex.Common.Classes.CustomSubEntityGallanex Then

                            Else

                                Dim activity As Activity
                                activity = app.Tag()
                                activityIDArray(activityID) = activity.ActivityId()
                            End If
                        End If
                        ' The index advances for every appointment, matched or not, so each slot
                        ' keeps its appointment's position. For example, with three appointments
                        ' where only the second matches, slot 1 is filled and slots 0, 2 and 3 are
                        ' empty.
                        activityID = activityID + 1

                    Next

                    Dim IsCleared As Boolean = False
                    ' This preference test is case-sensitive, unlike the "TaskList.Filter" test,
                    ' which uppercases first.
                    If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                        IsCleared = True
                    End If
                    If Not usrViewTaskList Is Nothing Then
                        usrViewTaskList.RefreshListForCalendar(Classes.Activities.GetActivitiesCalenderGUIDS(HostFramework, activityIDArray, IsCleared))
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList")
        End Try
    End Sub

    ''' <summary>
    ''' Attached with AddHandler rather than Handles. It pushes the day view's selection into
    ''' Schedule1 only when the start dates differ, which stops the two views from echoing changes
    ''' back and forth.
    ''' </summary>
    Public Sub ScheduleDayView_SelectedDaysChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim schedDay As Schedule = sender

            If Not Schedule1 Is Nothing And Not schedDay Is Nothing Then

                If Date.Compare(Schedule1.SelectedDays.Start.Date, schedDay.SelectedDays.Start.Date) <> 0 Then
                    Schedule1.SelectedDays = schedDay.SelectedDays
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ScheduleDayView_SelectedDaysChanged")
        End Try
    End Sub

#End Region

#Region "Schedules_OwnersChanged"

    ''' <summary>
    ''' If GetValue returns Nothing, ToUpper throws and the catch logs it, so the task list is not
    ''' refreshed.
    ''' </summary>
    Public Sub Schedules_CurrentOwnerChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Schedule1.CurrentOwnerChanged
        Try
            ' When a new owner is selected, the task list is refreshed if the task list filter preference is set

            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter").ToUpper() = "TRUE" Then
                RefreshTaskList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedules_OwnersChanged")
        End Try

    End Sub

#End Region

#Region "Schedules DatesChanged"

    ''' <summary>
    ''' Has no Handles clause, so it only runs where it is attached with AddHandler. Every date
    ''' change triggers a full RefreshCalendar.
    ''' </summary>
    Public Sub schedules_DatesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "schedules_DatesChanged")
        End Try
    End Sub

#End Region


#Region "Fill Years and Month Drop Downs "

    ''' <summary>
    ''' Fills the year drop-down with 41 Integer items, from 20 years before to 20 years after
    ''' calendar1's current year, then selects the current system year.
    ''' </summary>
    Private Sub FillYearList()
        Try

            UiCboYear.Items.Clear()

            Dim i As Integer
            Dim YearStart As Integer = Convert.ToInt16(calendar1.CurrentDate.Year()) - 20
            Dim YearEnd As Integer = calendar1.CurrentDate.Year() + 20

            For i = YearStart To YearEnd
                UiCboYear.Items.Add(i)
            Next i

            ' The selection uses Now rather than calendar1's date. It only finds an item when the
            ' system year is within the ±20-year range.
            UiCboYear.SelectedItem = Now.Year()
        Catch ex As Exception
            LogError.Write(ex, "FillYearList")
        End Try
    End Sub

    ''' <summary>
    ''' MonthName gives culture-dependent names. Index i−1 holds month i, which the month handler's
    ''' +1 and SyncCalendarDropDowns' −1 both rely on.
    ''' </summary>
    Private Sub FillMonthList()
        Try
            UiCboMonth.Items.Clear()

            Dim i As Integer

            For i = 1 To 12
                UiCboMonth.Items.Add(MonthName(i))
            Next i

            UiCboMonth.SelectedIndex = Now.Month() - 1
        Catch ex As Exception
            LogError.Write(ex, "FillMonthList")
        End Try
    End Sub

#End Region

#Region "Next and Previous Calendar Date Buttons"

    ''' <summary>
    ''' Moves Schedule1 one step forward. Errors are swallowed, so a failed move does nothing
    ''' visible.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        Try
            Schedule1.MoveNext()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub uiBtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPrevious.Click
        Try
            Schedule1.MovePrevious()
        Catch ex As Exception
        End Try
    End Sub

#End Region


#Region "MonthCalendar Events "

    ''' <summary>
    ''' Clearing the exceptions on every DragOver leaves at most one highlighted day: the one under
    ''' the pointer. The default Date from GetDateAt means no date, and then nothing is highlighted.
    ''' </summary>
    Private Sub calendar1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragOver
        Try
            calendar1.WorkingHourSchema.Exceptions.Clear()

            e.Effect = DragDropEffects.All
            Dim d As Date = calendar1.GetDateAt

            If Date.Compare(d, Nothing) <> 0 Then
                Dim drop As New WorkingHourException(d)
                drop.HourRange.FormatStyle.BackColor = SystemColors.Highlight
                calendar1.WorkingHourSchema.Exceptions.Add(drop)

            End If
        Catch ex As Exception
            LogError.Write(ex, "calendar1_DragOver")
        End Try
    End Sub

    ''' <summary>
    ''' Dropping on a day of calendar1 moves each activity selected in Schedule1 to that date,
    ''' through UpdateActivityOccurDate, and then redraws.
    ''' </summary>
    Private Sub calendar1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragDrop
        Try
            Dim d As Date = calendar1.GetDateAt

            If Date.Compare(d, Nothing) = 0 Then
                Exit Sub
            End If


            For Each appointment As ScheduleAppointment In Schedule1.SelectedAppointments
                ' TryCast skips selected contacts and other non-Activity items instead of
                ' throwing.
                Dim activity As Activity = TryCast(appointment.Tag, Activity)

                If Not activity Is Nothing Then
                    Classes.Activities.UpdateActivityOccurDate(activity, d)
                End If

            Next

            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentChanging")
        End Try

        ' This sits outside the Try, so the drag highlight is also cleared after a logged
        ' exception.
        calendar1.WorkingHourSchema.Exceptions.Clear()

    End Sub

    ''' <summary>
    ''' A double-click switches to day view only from the timeline or month view. It has no Try, so
    ''' exceptions from setScheduleMode propagate.
    ''' </summary>
    Private Sub calendar1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.DoubleClick

        If Schedule1.View() = ScheduleView.TimeLine Or Schedule1.View() = ScheduleView.MonthView Then
            setScheduleMode(ScheduleMode.DayView, True)
        End If


    End Sub

    ''' <summary>
    ''' In month view with week selection, a click selects the Monday-to-Sunday week containing the
    ''' clicked day. Errors are swallowed.
    ''' </summary>
    Private Sub calendar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.Click
        Try
            If Schedule1.View() = ScheduleView.MonthView Then
                If calendar1.SelectionStyle() = CalendarSelectionStyle.MultipleWeeks Then

                    Dim dateTemp As DateTime = calendar1.GetDateAt()
                    ' DayOfWeek counts Sunday as 0, so AddDays(-DayOfWeek) lands on the Sunday
                    ' on or before the click. The +1..+7 offsets then give Monday through the
                    ' following Sunday. For example, clicking a Wednesday (3) goes back 3
                    ' days, and day0 is the Monday after. A clicked Sunday is first moved
                    ' back a week, so the selected week ends on it.
                    If dateTemp.DayOfWeek() = System.DayOfWeek.Sunday Then dateTemp = dateTemp.AddDays(-7)
                    Dim day0 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(1)
                    Dim day1 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(2)
                    Dim day2 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(3)
                    Dim day3 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(4)
                    Dim day4 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(5)
                    Dim day5 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(6)
                    Dim day6 As DateTime = dateTemp.AddDays(-dateTemp.DayOfWeek()).AddDays(7)

                    calendar1.SelectionStyle = CalendarSelectionStyle.SingleDate
                    calendar1.SelectedDates = {day0, day1, day2, day3, day4, day5, day6}
                    calendar1.SelectionStyle = CalendarSelectionStyle.MultipleWeeks

                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region


    ' Still in Use 

#Region "Calendar Item Changes"


    ''' <summary>
    ''' Validates an in-progress timeline edit and writes it to the underlying Activity. Contacts,
    ''' source items, deleted activities and refused un-clears are cancelled. Confirmed changes are
    ''' saved and redrawn while the edit itself is left uncancelled.
    ''' </summary>
    Public Sub Timeline_ItemChanging(ByVal sender As System.Object, ByVal e As Janus.Windows.TimeLine.ItemChangeCancelEventArgs) Handles Timeline.TimeLineItemChanging

        Try
            ' Host-application handlers are detached for the whole edit and reattached in Finally.
            ' That covers the cancelled, saved and failed paths alike.
            RemoveHostAppplicationHandlers()

            If TypeOf e.Item.Tag() Is Act.Framework.Contacts.Contact Then
                e.Cancel = True
            ElseIf TypeOf e.Item.Tag() Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                ' Do Nothing for source activities on  TIMELINE...
                e.Cancel = True
            Else
                ' The assignment from the Object Tag is late-bound. A Tag of another type throws
                ' and is logged.
                Dim act As Activity = e.Item.Tag()

                If act Is Nothing Then
                    MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
                    e.Cancel = True
                Else

                    Dim changeConfirmed As Boolean = False

                    ' A cleared activity needs a Yes from UnClearActivity. Otherwise, both
                    ' organizer and non-organizer edits are confirmed.
                    If act.IsCleared() Then

                        ' User will be asked if they actually want to clear the activity.
                        If Classes.Activities.UnClearActivity(HostApplication, act) = DialogResult.Yes Then
                            changeConfirmed = True
                        Else
                            e.Cancel = True
                        End If

                    Else

                        If act.IsLoggedUserOrganizer() Then
                            ' I am the organizer.
                            changeConfirmed = True
                        Else
                            changeConfirmed = True

                        End If

                    End If

                    If changeConfirmed Then

                        ' towardsMonth records whether the item spans at least one day. It is read
                        ' before the timeless handling below.
                        Dim towardsMonth As Boolean = e.Item.Duration.TotalDays >= 1
                        ' Here I Make changeds on act
                        Select Case e.PropertyChanged

                            Case ItemChange.OccurEndTime ' REsize ( Change EndDate)
                                act.OccurEndTime = e.ProposedValue
                            Case ItemChange.OccurTime ' Dragging The control ( change startDate)
                                act.OccurTime = e.ProposedValue
                            Case ItemChange.OccurTimeAndOccurEndTime
                                ' Moving the whole item keeps the length: the new end is the
                                ' proposed start plus DurationValue, which is treated as ticks.
                                Dim occurEndTime As Date = e.ProposedValue.addticks(act.DurationValue)
                                act.OccurTime = e.ProposedValue
                                act.OccurEndTime = occurEndTime

                        End Select

                        ' An end before the start is raised to the start, giving a zero-length
                        ' activity.
                        If act.OccurTime() > act.OccurEndTime() Then
                            act.OccurEndTime = act.OccurTime()
                        End If

                        ' A timeless activity whose item spans less than a day stops being
                        ' timeless and takes the item's duration. For example, with a 2-hour item,
                        ' the end becomes start + 2h. At a day or more, it stays timeless and the
                        ' end is kept.
                        If act.IsTimeless() Then
                            If Not towardsMonth Then
                                act.IsTimeless = e.Item.Duration.TotalDays >= 1
                                act.OccurEndTime = act.OccurTime().AddTicks(e.Item.Duration.Ticks)
                            Else
                                act.IsTimeless = e.Item.Duration.TotalDays >= 1
                            End If
                        Else
                            ' A timed activity becomes timeless once its item spans at least one
                            ' day.
                            If act.IsTimeless <> (e.Item.Duration.TotalDays >= 1) Then
                                act.IsTimeless = e.Item.Duration.TotalDays >= 1
                            End If

                        End If

                        ' Nothing is saved or redrawn unless a property actually changed.
                        If act.IsDirty Then
                            act.Update()
                            ' When timeless activity is moved  ONE DAY WE NEED TO REREAW IT IN ALL DAYS instances.
                            If act.RecurPeriod = ActivityRecurPeriod.Once And (Classes.Activities.GetUsers(HostFramework, act)).Count() > 1 Then
                                RefreshCalendar()
                            Else
                                RemoveActivityFromSchedule(act)
                                AddActivityToSchedule(act)
                            End If

                            RefreshTaskList()
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "Timeline_ItemChanging")
        Finally
            AddHostAppplicationHandlers()
        End Try

    End Sub

#End Region


End Class
