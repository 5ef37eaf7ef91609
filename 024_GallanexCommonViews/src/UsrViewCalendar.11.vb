' Turns mouse, keyboard and drag actions on the schedule, the month calendar and the timeline into
' changes to Act activities and calendar navigation. Dropping an appointment into another column
' of the schedule changes the activity's organizer, resource, type or priority, depending on the
' "Calendar.MultipleColumns" preference, and then refreshes the view. Dropping on the month
' calendar moves the selected activities to the target date. The month and year combo boxes and
' the month calendar drive each other. SyncCalendarDropDowns detaches the combo handlers while it
' sets them, so those programmatic changes do not navigate the calendar back.
Imports Janus.Windows.Schedule
Imports Act.Framework.Activities
Imports Act.Framework.Appointments
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.GridEX
Imports System.Data.OleDb
Imports Act.Framework
Imports Act.Framework.ActView
Imports Act.Framework.Preferences
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.CalendarDelegates

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Last Timeline1.LastDate that caused a refresh. Timeline1_LastDateChanged compares against it
    ''' so that it refreshes only when the date really moves. It starts as Nothing.
    ''' </summary>
    Private Property TimeLineLastDate As Object

    ''' <summary>
    ''' Handles drops for both Schedule1 and ScheduleDayView. Appointments tagged with a Contact, a
    ''' Google EventEntry or a CustomSubEntityGallanex skip every check below and are not cancelled
    ''' here. All other tags are handled as Act activities.
    ''' </summary>
    Private Sub Schedule1_DroppingAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DroppingAppointmentEventArgs) Handles Schedule1.DroppingAppointment, ScheduleDayView.DroppingAppointment

        Try

            If Not TypeOf e.Appointment.Tag Is Act.Framework.Contacts.Contact Then
                If Not TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then
                    If Not TypeOf e.Appointment.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then

                        ' Late-bound assignment of the tag. A Nothing tag leaves activity as
                        ' Nothing.
                        Dim activity As Activity = e.Appointment.Tag

                        If TypeOf e.Appointment.Tag Is Act.Framework.Activities.Activity Then
                            If Not activity Is Nothing Then
                                ' A non-zero RecurPeriod marks a recurring activity, and moving
                                ' one occurrence by dragging is refused with a message.
                                If Not activity.RecurPeriod = 0 Then
                                    MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & Chr(13) & Chr(13) & "You need to double-click to open, then change the activity.", "Impact - Calendar View Plus", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' The drop is cancelled when the tag is not an Activity, but the
                            ' method goes on. If the column also changed, activity is Nothing and
                            ' the deleted-by-organizer message below is shown.
                            e.Cancel = True
                        End If

                        'Cleared activity prompt replaces drag and drop
                        If activity IsNot Nothing AndAlso activity.IsCleared Then
                            ' A cleared activity can only move if the user agrees to un-clear it.
                            ' Any answer other than Yes cancels the drop.
                            If Gallanex.Common.Classes.Activities.UnClearActivity(activity) <> DialogResult.Yes Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If

                        ' Only a drop into a different column changes the activity here. A drop
                        ' within the same column is neither changed nor cancelled by this handler.
                        If e.ProposedOwner <> e.Appointment.Owner Then

                            If activity Is Nothing Then
                                MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
                                Exit Sub
                            End If

                            ' The preference decides what each column stands for, and
                            ' ProposedOwner is matched against the names in that list. No match
                            ' leaves the activity unchanged, though the calendar is still
                            ' refreshed.
                            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                                Case "USER"
                                    'get calendar owner
                                    Dim user As Act.Framework.CalendarDelegates.CalendarDelegateGrantor

                                    ' Column2 of the "Rules" table holds the column text and KEY
                                    ' holds the accessor Guid. Only the first matching row is
                                    ' used.
                                    For Each row As System.Data.DataRow In odsAvailUsers.Tables("Rules").Rows
                                        If e.ProposedOwner = row("Column2") Then
                                            user = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(row("KEY").ToString))
                                            'Change the dragged appointment's user to the column user if different
                                            If activity.Organizer IsNot user Then activity.Organizer = user
                                            e.Appointment.Tag = activity

                                            'force Activity to have correct Timeless setting
                                            'Normally has something to do with how calendar appointments are calculated
                                            Dim nlessThanOneDay As Boolean = e.Appointment.Duration.TotalDays >= 1

                                            ' The activity takes the proposed start and end
                                            ' directly, and an end earlier than the start is
                                            ' pulled up to the start. nlessThanOneDay is True when
                                            ' the appointment lasts one day or more.
                                            activity.OccurTime = e.ProposedStartTime
                                            activity.OccurEndTime = e.ProposedEndTime

                                            If activity.OccurTime > activity.OccurEndTime Then activity.OccurEndTime = activity.OccurTime

                                            ' IsTimeless ends up True exactly when the appointment
                                            ' spans at least one day. A timeless activity shorter
                                            ' than a day becomes timed, and its end is rebuilt
                                            ' from the start plus the original duration. For
                                            ' example, a 2-hour appointment dropped at 10:00 ends
                                            ' at 12:00.
                                            If activity.IsTimeless Then
                                                If Not nlessThanOneDay Then
                                                    activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                                    activity.OccurEndTime = activity.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                                                Else
                                                    activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                                End If
                                            Else
                                                ' The flag is assigned only when it differs from the
                                                ' duration test.
                                                If Not activity.IsTimeless = (e.Appointment.Duration.TotalDays >= 1) Then activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                            End If

                                            ' Update is called only when one of the assignments
                                            ' above left the activity dirty.
                                            If activity.IsDirty Then activity.Update()
                                            Exit For
                                        End If
                                    Next

                                ' The activity's resources are replaced by a new collection
                                ' holding only the resource whose name matches the column.
                                Case "RESOURCE"

                                    Dim resrc As Act.Framework.ActivityResources.ActivityResource
                                    For Each resrc In HostFramework.ActivityResources.GetResources()
                                        If e.ProposedOwner = resrc.Name Then
                                            Dim resources As New Act.Framework.ActivityResources.ActivityResourceCollection
                                            resources.Add(resrc)
                                            ' resources was just created, so this reference test
                                            ' is true whenever it runs and any earlier resources
                                            ' are replaced.
                                            If activity.Resources IsNot resources Then activity.Resources = resources
                                            If activity.IsDirty Then activity.Update()
                                            Exit For
                                        End If
                                    Next

                                ' The type is matched by name against GetActivityTypes(True) and
                                ' assigned only when the name differs.
                                Case "TYPE"

                                    Dim updated As Boolean = False
                                    Dim activType As Act.Framework.Activities.ActivityType
                                    For Each activType In HostFramework.Activities.GetActivityTypes(True)
                                        If e.ProposedOwner = activType.Name Then
                                            'No NL because the list of types could theoretically be null as a result of a changed security setting!
                                            If activity.Type.Name <> activType.Name Then activity.Type = activType
                                            If activity.IsDirty Then activity.Update()
                                            Exit For
                                        End If
                                    Next

                                ' The priority is matched by name against
                                ' GetActivityPriorities(False) and assigned only when the name
                                ' differs.
                                Case "PRIORITYNAME"

                                    Dim activPriority As Act.Framework.Activities.ActivityPriority
                                    For Each activPriority In HostFramework.Activities.GetActivityPriorities(False)
                                        If e.ProposedOwner = activPriority.Name Then
                                            'No NL because the list of priorities could theoretically be null as a result of a changed security setting!
                                            If activity.Priority.Name <> activPriority.Name Then activity.Priority = activPriority
                                            If activity.IsDirty Then activity.Update()
                                            Exit For
                                        End If
                                    Next

                                ' Any other preference value, including an empty one, cancels the
                                ' drop.
                                Case Else

                                    e.Cancel = True

                            End Select

                            ' Runs after every cross-column drop that reaches the Select,
                            ' including ones cancelled in Case Else.
                            RefreshCalendar()

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged only. The drop is not cancelled, so the control may still move the
            ' appointment.
            LogError.Write(ex, "Schedule1_DroppingAppointment")
        End Try

    End Sub

    ''' <summary>
    ''' Acts only on Delete and only on the first selected appointment. For a Contact appointment
    ''' the key is marked handled, so the schedule does not process it. Other Act activities are
    ''' passed to ClearActivity together with their appointment.
    ''' </summary>
    Private Sub Schedule1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Schedule1.KeyDown

        '20150601 Bug 68
        Try
            If CType(sender, Schedule).SelectedAppointments.Count > 0 Then
                Dim app As ScheduleAppointment = CType(sender, Schedule).SelectedAppointments(0)
                If e.KeyData = Keys.Delete Then
                    If TypeOf CType(sender, Schedule).SelectedAppointments(0).Tag Is Act.Framework.Contacts.Contact Then
                        e.Handled = True
                    Else
                        ' The grantor defaults to the current user's own record. In USER column
                        ' mode it is taken from the current owner column instead.
                        Dim grantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                            Case "USER"
                                If Not CType(sender, Schedule).CurrentOwner Is Nothing Then
                                    ' CurrentOwner.Key must parse as a Guid. Otherwise the
                                    ' exception is logged and the key press is not acted on.
                                    grantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Schedule).CurrentOwner.Key))
                                Else
                                    grantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                                End If

                            Case "RESOURCE"
                                Exit Select

                            Case "TYPE"
                                Exit Select

                            Case "PRIORITYNAME"
                                Exit Select

                        End Select
                    End If

                    ' Google entries and CustomSubEntityGallanex items pass through untouched,
                    ' just as in the drop handler.
                    If Not TypeOf app.Tag Is Act.Framework.Contacts.Contact Then
                        If Not TypeOf app.Tag Is Google.GData.Calendar.EventEntry Then
                            If Not TypeOf app.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                                Dim IsACTInvitationDeclineAllowed As Boolean = PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE"
                                Dim activity As Activity = app.Tag
                                ClearActivity(activity, app)
                            End If
                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_KeyDown")
        End Try

    End Sub

    Private Sub Schedule1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.MouseHover
    End Sub

    ''' <summary>
    ''' Writes the visible date range into the host's "viewBarLabel" if that control can be found. A
    ''' single day shows Schedule1.Date as a long date. A range shows start and end in the "M"
    ''' month/day pattern, such as "June 1 - June 7" under an English culture. Text is set
    ''' late-bound, and any failure is ignored.
    ''' </summary>
    Public Sub SyncACTHeaderDates()
        Try
            Dim viewLabel As Object
            Dim viewLabel1 As Object

            If Schedule1.DateRange.Start = Schedule1.DateRange.End Then
                viewLabel = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("viewBarLabel", HostApplication)
                If Not viewLabel Is Nothing Then
                    viewLabel.Text = "Calendar: " & Schedule1.Date.ToLongDateString
                End If
            Else
                viewLabel1 = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("viewBarLabel", HostApplication)
                If Not viewLabel1 Is Nothing Then
                    viewLabel1.Text = "Calendar: " & Schedule1.DateRange.Start.ToString("M") & " - " & Schedule1.DateRange.End.ToString("M")
                End If
            End If
        Catch ex As Exception
            'just catch the exception as we are not interested in this error.
        End Try

    End Sub

    ''' <summary>
    ''' Attached with AddHandler in SyncCalendarDropDowns rather than Handles. SelectedIndex 0 to 11
    ''' maps to month 1 to 12. The calendar is shifted by the month difference, so a March date with
    ''' January picked becomes AddMonths(-(3 - 1)) = AddMonths(-2). FirstMonth is set only when the
    ''' month actually changes.
    ''' </summary>
    Private Sub UiCboMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim newCalendarDate As Date
        Dim newMonth As Integer

        Try
            newCalendarDate = calendar1.CurrentDate  'must do this to set newCalendarDate to a new Date() object
            newMonth = CType(sender, ComboBox).SelectedIndex + 1

            Select Case calendar1.CurrentDate.Month
                Case Is = newMonth
                Case Is > newMonth
                    newCalendarDate = calendar1.CurrentDate.AddMonths(-(calendar1.CurrentDate.Month - (sender.selectedindex + 1)))
                Case Is < newMonth
                    newCalendarDate = calendar1.CurrentDate.AddMonths(-(calendar1.CurrentDate.Month - (sender.selectedindex + 1)))
            End Select

            If Not calendar1.CurrentDate.Month = newCalendarDate.Month Then calendar1.FirstMonth = newCalendarDate

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Attached with AddHandler in SyncCalendarDropDowns. The year shift comes from SelectedItem,
    ''' which holds the year value. For example, 2015 with 2017 selected gives AddYears(-(2015 -
    ''' 2017)) = AddYears(2). FirstMonth is set only when the resulting year differs.
    ''' </summary>
    Private Sub UiCboYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim newCalendarDate As Date
        Dim newYear As Integer

        Try
            newCalendarDate = calendar1.CurrentDate
            newYear = CType(sender, ComboBox).SelectedIndex

            Select Case calendar1.CurrentDate.Year
                Case Is = newYear
                Case Is > newYear
                    newCalendarDate = calendar1.CurrentDate.AddYears(-(calendar1.CurrentDate.Year - (sender.SelectedItem)))
                Case Is < newYear
                    newCalendarDate = calendar1.CurrentDate.AddYears(-(calendar1.CurrentDate.Year - (sender.SelectedItem)))
            End Select

            If Not calendar1.CurrentDate.Year = newCalendarDate.Year Then calendar1.FirstMonth = newCalendarDate

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Both combo handlers are removed before the selections are set, so the assignments below do
    ''' not feed back into calendar1.FirstMonth. They are re-added afterwards.
    ''' </summary>
    Public Sub SyncCalendarDropDowns(ByVal CalendarDate As Date)
        Try
            RemoveHandler UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            RemoveHandler UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged

            ' With twelve month items, every month selects index Month - 1. December fails the
            ' test (12 <= 12) and takes the last item, index 11, which gives the same result. With
            ' fewer items, later months are clamped to the last entry. The year is selected by
            ' value in both branches.
            If Not UiCboMonth.Items.Count <= CalendarDate.Month Then
                UiCboMonth.SelectedIndex = CalendarDate.Month - 1
                UiCboYear.SelectedItem = CalendarDate.Year
            Else
                UiCboMonth.SelectedIndex = UiCboMonth.Items.Count - 1
                UiCboYear.SelectedItem = CalendarDate.Year
            End If

            AddHandler UiCboMonth.SelectedIndexChanged, AddressOf UiCboMonth_SelectedIndexChanged
            AddHandler UiCboYear.SelectedIndexChanged, AddressOf UiCboYear_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "SyncCalendarDropDowns")
        End Try

    End Sub

    ''' <summary>
    ''' The exception list is cleared on every drag movement before one highlighted
    ''' WorkingHourException is added for the date from GetDateAt. This way only one day is
    ''' highlighted at a time.
    ''' </summary>
    Private Sub calendar1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragOver
        Try
            calendar1.WorkingHourSchema.Exceptions.Clear()
            e.Effect = DragDropEffects.All

            Dim newDate As Date = calendar1.GetDateAt()

            ' A default Date result is not highlighted.
            If Not newDate = Nothing Then
                Dim mondayException As New WorkingHourException(newDate)
                mondayException.HourRange.FormatStyle.BackColor = Drawing.SystemColors.Highlight
                calendar1.WorkingHourSchema.Exceptions.Add(mondayException)
            End If

        Catch ex As Exception
            LogError.Write(ex, "calendar1_DragOver")
        End Try
    End Sub

    ''' <summary>
    ''' Every selected Schedule1 appointment tagged with an Activity gets its occurrence date moved
    ''' to the drop date through UpdateActivityOccurDate. Other tags are skipped. A default date
    ''' from GetDateAt exits before anything changes.
    ''' </summary>
    Private Sub calendar1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles calendar1.DragDrop

        Try
            Dim newDate As Date = calendar1.GetDateAt()
            If newDate = Nothing Then Exit Sub
            Dim appointment As ScheduleAppointment
            Dim activity As Activity

            For Each appointment In Schedule1.SelectedAppointments
                activity = TryCast(appointment.Tag, Activity)
                If Not activity Is Nothing Then
                    Gallanex.Common.Classes.Activities.UpdateActivityOccurDate(activity, newDate)
                End If
            Next

            RefreshCalendar()


        Catch ex As Exception

            LogError.Write(ex, "Schedule1_AppointmentChanging")
        End Try
        ' Runs after the Try block, even when the drop failed, to remove the highlight left by
        ' calendar1_DragOver. The early Exit Sub inside the Try skips this line.
        calendar1.WorkingHourSchema.Exceptions.Clear()

    End Sub

    ''' <summary>
    ''' In month or work-week view, a double-click on the small calendar switches the schedule to
    ''' day view. setScheduleMode is called with True.
    ''' </summary>
    Private Sub calendar1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.DoubleClick
        If Schedule1.View = ScheduleView.MonthView Or Schedule1.View = ScheduleView.WorkWeekView Then
            setScheduleMode(ScheduleMode.DayView, True)
        End If
    End Sub

    ''' <summary>
    ''' In work-week view, a single-date click is widened to the whole Monday-to-Sunday week
    ''' containing the clicked date. Errors are ignored.
    ''' </summary>
    Private Sub calendar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles calendar1.Click
        Try

            If Schedule1.View = ScheduleView.WorkWeekView Then
                If calendar1.SelectionStyle = CalendarSelectionStyle.SingleDate Then


                    Dim AnyDate As Date
                    Dim Monday As Date
                    Dim Tuesday As Date
                    Dim Wednesday As Date
                    Dim Thursday As Date
                    Dim Friday As Date
                    Dim Saturday As Date
                    Dim Sunday As Date

                    AnyDate = calendar1.GetDateAt()
                    If AnyDate.DayOfWeek = System.DayOfWeek.Sunday Then AnyDate = AnyDate.AddDays(-1)

                    ' DayOfWeek counts Sunday as 0, so subtracting it lands on the Sunday on or
                    ' before the date, and adding 1 gives Monday. A Wednesday (3) goes back 3 days
                    ' to Sunday, then forward to Monday. A click on a Sunday is first moved back
                    ' one day so that the week ending on that Sunday is selected.
                    Monday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(1)
                    Tuesday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(2)
                    Wednesday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(3)
                    Thursday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(4)
                    Friday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(5)
                    Saturday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(6)
                    Sunday = AnyDate.AddDays(-(AnyDate.DayOfWeek)).AddDays(7)


                    ' The selection style is set to DateRange only for assigning the seven dates
                    ' and is then restored. This keeps the SingleDate condition above true for the
                    ' next click.
                    calendar1.SelectionStyle = CalendarSelectionStyle.DateRange

                    calendar1.SelectedDates = {Monday,
                                        Tuesday,
                                        Wednesday,
                                        Thursday,
                                        Friday,
                                        Saturday,
                                        Sunday}
                    calendar1.SelectionStyle = CalendarSelectionStyle.SingleDate


                End If
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes only when LastDate differs from the value stored at the last refresh, then stores
    ''' the new value. Errors are ignored.
    ''' </summary>
    Public Sub Timeline1_LastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline1.LastDateChanged
        Try
            If TimeLineLastDate <> Timeline1.LastDate Then
                TimeLineLastDate = Timeline1.LastDate
                RefreshCalendar()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
