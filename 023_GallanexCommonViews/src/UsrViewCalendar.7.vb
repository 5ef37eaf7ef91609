' Event handlers shared by the two Janus schedule controls, Schedule1 and ScheduleDayView, that
' turn calendar mouse and keyboard actions into changes to host activities. Each appointment's Tag
' holds a Contact (a date event), a CustomSubEntityGallanex entry or an Activity, and every
' handler branches on that Tag before acting. The "Calendar.MultipleColumns" preference (USER,
' RESOURCE, TYPE or PRIORITYNAME) decides what an owner column means, both when a double-click
' creates an activity and when a drop moves one to another column. The organizer grantor for new
' activities is kept in the shared cdg field. Edits are written with Activity.Update and the view
' is then refreshed in full or patched in place. Exceptions are logged with LogError.Write and are
' not rethrown.
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.CalendarDelegates
Imports Janus.Windows.Schedule

Partial Public Class UsrViewCalendar
    Inherits UserControl

    ''' <summary>
    ''' Handles a double-click on an empty part of either schedule. When the
    ''' "Schedule.MouseDoubleClick" preference is on, it creates a new activity for the selected
    ''' time range in the clicked owner column.
    ''' </summary>
    Private Sub Schedules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        Schedule1.DoubleClick, ScheduleDayView.DoubleClick
        Try
            Dim s As Schedule = sender
            Dim isDayView As Boolean = False

            'if double clicking on an empty area of the work week view we want to trigger open dayview.  If sender is the day view then we do nothing.
            If (CType(sender, Schedule).View = ScheduleView.WorkWeekView Or CType(sender, Schedule).View = ScheduleView.WeekView) And isDayView = True Then

                If Not HostApplication Is Nothing Then
                    HostApplication.UIActivityManager.ShowCalendarDay("")
                Else
                    setScheduleMode(ScheduleMode.DayView, True)
                End If

                Return
            End If

            Const SCHEDULE_SECTION_HEADER = 1

            If s.HitTest() = SCHEDULE_SECTION_HEADER Then
            End If
            ' The preference must be exactly the string "TRUE"; any other value makes the
            ' double-click do nothing. The default activity type is looked up by the name stored
            ' in "Schedule.MouseDoubleClickActivityType".
            If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                Dim MouseClickActivityType As ActivityType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))
                Dim OkayToAdd As Boolean = True

                If CType(sender, Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Schedule).SelectedDays.End.Date Then
                End If

                If OkayToAdd Then
                    Dim CursorStyle As EditStyle

                    'determine resource (for assigned to)
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        ' In USER mode the column owner's Key is parsed as a Guid accessor id. If
                        ' no column is current, the logged-in user's own contact record ID is used
                        ' instead. cdg is assigned only in this case, so in every other mode
                        ' NewActivity receives whatever grantor the field already holds.
                        Case "USER"
                            If Not CType(sender, Schedule).CurrentOwner Is Nothing Then
                                cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Schedule).CurrentOwner.Key))
                            Else
                                cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord(), MutableEntity).ID)
                            End If
                        Case "RESOURCE"
                        Case "TYPE"
                            ' In TYPE mode the column caption names an activity type, and that
                            ' type replaces the preference default for this click.
                            If Not CType(sender, Schedule).CurrentOwner Is Nothing Then
                                MouseClickActivityType = HostFramework.Activities.GetActivityType(CType(sender, Schedule).CurrentOwner.Text)
                            End If
                        Case "PRIORITYNAME"
                        Case Else
                    End Select
                    ' If neither the preference nor the column produced a type, the type with id 1
                    ' is used. A Nothing here would make the .Name read below throw.
                    If Not MouseClickActivityType Is Nothing Then
                    Else
                        MouseClickActivityType = HostFramework.Activities.GetActivityType(1)
                    End If
                    If Not MouseClickActivityType Is Nothing Then
                    Else
                        MouseClickActivityType = HostFramework.Activities.GetActivityType(1)
                    End If
                    ' The editor style comes from the odsTypesEditForms mapping for this type
                    ' name. The extended-manager view modes always force the Calendar style, and
                    ' holding Ctrl+Alt overrides both with the GridEx style.
                    CursorStyle = GetEditStyle(odsTypesEditForms, MouseClickActivityType.Name)
                    If EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrSa Or EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrIa Then CursorStyle = EditStyle.Calendar

                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then CursorStyle = EditStyle.GridEx

                    Cursor.Current = Cursors.WaitCursor
                    ' In week views only the date of the selection is used, and the new activity
                    ' spans the schedule's working hours on that day. Only the Hours part of
                    ' WorkStartTime and WorkEndTime is added, so a workday of 8:30 to 17:00 on a
                    ' selected day starting at midnight gives 08:00 to 17:00.
                    If CType(sender, Schedule).View = ScheduleView.WorkWeekView Or CType(sender, Schedule).View = ScheduleView.WeekView Then
                        'separate work week
                        Dim workingminutes As String = HostFramework.Preferences.UserPreferences.GetStringValue("/Duration")

                        NewActivity(HostApplication, _
                                    HostFramework, _
                                    EntityDataMode, _
                                    MouseClickActivityType, _
                                    CType(sender, Schedule).SelectedDays.Start.AddHours(CType(sender, Schedule).WorkStartTime.Hours), _
                                    CType(sender, Schedule).SelectedDays.Start.AddHours(CType(sender, Schedule).WorkEndTime.Hours), _
                                    cdg, CursorStyle, EntityManagerExtended, EntityManagerRelation)
                    Else
                        ' In other views the activity gets the exact selected start and end.
                        NewActivity(HostApplication, _
                                   HostFramework, _
                                   EntityDataMode, _
                                   MouseClickActivityType, _
                                   CType(sender, Schedule).SelectedDays.Start, _
                                   CType(sender, Schedule).SelectedDays.End, _
                                   cdg, CursorStyle, EntityManagerExtended, EntityManagerRelation)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure during creation is logged under this handler's name, and the click is
            ' otherwise ignored.
            LogError.Write(ex, "Schedules_DoubleClick")
        End Try

    End Sub


    Private Sub Schedules_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles _
        Schedule1.AppointmentDoubleClick, ScheduleDayView.AppointmentDoubleClick
        Try
            Dim s As Schedule = sender
            ' The tag decides the editor: a Contact is a date event, CustomSubEntityGallanex goes
            ' to the sub-item editor, and anything else is treated as an activity.
            If TypeOf e.Appointment.Tag Is Contact Then
                ' Chr(13) splits the prompt over two lines. Only a Yes answer opens the contact
                ' record in the host application.
                Dim OpenContact As Boolean = MessageBox.Show("Can not edit a date event from the calendar." & Chr(13) & "Go to the contact and edit this date?", _
                                                             "I-Calendar", MessageBoxButtons.YesNo, _
                                                             MessageBoxIcon.Information, _
                                                             MessageBoxDefaultButton.Button1) = DialogResult.Yes
                If OpenContact Then ShowContact(HostApplication, CType(e.Appointment.Tag, Contact))
            Else
                If TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                    Dim CustomSubItemEditor As Boolean = True
                    ' Custom table entries go to SubItemEdit. The remaining tags are handed to
                    ' EditActivity, which works out the editor style and the privacy check.
                    SubItemEdit(CType(e.Appointment.Tag, CustomSubEntityGallanex))
                Else
                    EditActivity(e.Appointment.Tag)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedules_AppointmentDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the first selected appointment of the given schedule as an activity; no Handles clause
    ''' binds it here, so a caller supplies the schedule and ShowDetails. The calendar is refreshed
    ''' after the edit attempt, even when the private-activity message was shown instead.
    ''' </summary>
    Private Sub Schedule1_AppointmentEdit(ByVal sender As Schedule, ByVal ShowDetails As Boolean)

        Try
            ' With nothing selected there is no appointment to read, so the method returns before
            ' any refresh.
            If sender.SelectedAppointments.Count = 0 Then Exit Sub

            'in mode submanager, activities tha are retrieved are custom activities so the edit module will send the wrong activity template and retrieve classength and cf stuff from the base activity

            If EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrSa Or EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrIa Then

                ' In the extended-manager modes the activity opens with the Calendar editor style
                ' and no privacy check.
                Const _first = 0
                Dim applicationscheduleappointment As ScheduleAppointment = sender.SelectedAppointments.Item(_first)
                Dim ACT As Activity = applicationscheduleappointment.Tag
                Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, ACT, ShowDetails, EditStyle.Calendar, EntityManagerExtended, EntityManagerRelation)
            Else

                Dim ACT As Activity = sender.SelectedAppointments.Item(0).Tag
                Dim CursorStyle As EditStyle
                ' Outside those modes the style follows the activity's type name, and Ctrl+Alt
                ' switches it to GridEx, as in the double-click handler.
                CursorStyle = GetEditStyle(odsTypesEditForms, ACT.TypeName)
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then CursorStyle = EditStyle.GridEx

                ' A private activity can be opened only by its organizer; other users get a
                ' message and no editor.
                If ACT.IsPrivate = True And Not ACT.IsLoggedUserOrganizer Then
                    MessageBox.Show("This activity is private.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    Cursor.Current = Cursors.WaitCursor
                    Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, ACT, ShowDetails, CursorStyle, EntityManagerExtended, EntityManagerRelation)

                End If
            End If

            RefreshCalendar()

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDoubleClick")
        End Try

    End Sub

    ''' <summary>
    ''' Validates an in-place change to an appointment (resize, move, caption or colour) and writes
    ''' accepted time changes back to the Activity in the Tag. Host application handlers are removed
    ''' while this runs and are added back on every exit path after removal, including the error
    ''' path.
    ''' </summary>
    Private Sub Schedules_AppointmentChanging(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeCancelEventArgs) Handles _
        Schedule1.AppointmentChanging, ScheduleDayView.AppointmentChanging
        Try
            Dim s As Schedule = sender

            ' Reminder-delay changes are let through before the handlers are removed, so no re-add
            ' is needed on this early exit.
            If e.PropertyChanged = AppointmentChange.ReminderDelay Then Exit Sub
            RemoveHostAppplicationHandlers()
            ' Contact date events and custom table entries cannot be changed from the calendar, so
            ' the change is cancelled.
            If TypeOf e.Appointment.Tag Is Contact Then
                e.Cancel = True
            Else
                If TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                    e.Cancel = True
                Else
                    ' Caption and colour changes go through without touching the activity. The
                    ' handlers are restored before leaving.
                    If e.PropertyChanged = AppointmentChange.Caption Or e.PropertyChanged = AppointmentChange.Color Then AddHostAppplicationHandlers() : Exit Sub

                    Dim ACT As Activity = e.Appointment.Tag
                    ' A Nothing tag means the activity no longer exists. The message is shown, but
                    ' the change is not cancelled.
                    If ACT Is Nothing Then
                        MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
                        AddHostAppplicationHandlers()
                        Exit Sub
                    End If
                    Dim CancelEventOccured As Boolean = False

                    ' A cleared activity is changed only if the user agrees in UnClearActivity to
                    ' reopen it; otherwise the change is cancelled. An activity that is not
                    ' cleared always continues, whether the user is organizer or recipient,
                    ' because CancelEventOccured is set True in both branches.
                    If ACT.IsCleared = True Then
                        If UnClearActivity(HostApplication, ACT) = DialogResult.Yes Then
                            CancelEventOccured = True
                        Else
                            e.Cancel = True
                        End If
                    Else
                        If ACT.IsLoggedUserOrganizer Then
                            CancelEventOccured = True
                        Else
                            'not the creator then must be the recipient
                            CancelEventOccured = True
                        End If
                    End If
                    If CancelEventOccured = True Then
                        Dim isAllDay As Boolean

                        ' An appointment lasting a whole day or more counts as all-day: 24 hours
                        ' gives TotalDays 1 and True, while 23 hours gives False.
                        isAllDay = CBool(e.Appointment.Duration.TotalDays >= 1)

                        ' A resize sets only the matching end. A move (Other) keeps the activity's
                        ' length by adding DurationValue as ticks to the proposed start: a
                        ' one-hour activity dropped at 10:00 ends at 11:00.
                        Select Case e.PropertyChanged
                            Case AppointmentChange.EndTime
                                ACT.OccurEndTime = CDate(e.ProposedValue)
                            Case AppointmentChange.StartTime
                                ACT.OccurTime = CDate(e.ProposedValue)
                            Case AppointmentChange.Other
                                Dim EndTime As Date = e.ProposedValue.addticks(ACT.DurationValue)
                                ACT.OccurTime = CDate(e.ProposedValue)
                                ACT.OccurEndTime = EndTime
                        End Select
                        ' Keeps the end from falling before the start. A resize that drags the end
                        ' above the start gives a zero-length activity.
                        If ACT.OccurTime > ACT.OccurEndTime Then ACT.OccurEndTime = ACT.OccurTime

                        ' Taken together, these branches set IsTimeless to whether the appointment
                        ' lasts at least a day. Only when a timeless activity becomes timed is its
                        ' end recalculated from the start plus the appointment's duration; for
                        ' example, a timeless item shown as two hours becomes a timed 2-hour
                        ' activity.
                        If ACT.IsTimeless Then
                            If isAllDay = False Then
                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                ACT.OccurEndTime = ACT.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                            Else
                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                            End If
                        Else
                            If ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1) Then
                            Else
                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                            End If
                        End If

                        ' Nothing is saved when the steps above left the activity unchanged.
                        If ACT.IsDirty Then
                            ACT.Update()
                            If ACT.RecurPeriod = ActivityRecurPeriod.None And GetUsers(HostFramework, ACT).Count > 1 Then
                                'need to renew the calendar otherwise there are two copies of the activity in the cal as it now splits up once accepted
                                RefreshCalendar()
                            Else
                                ' Recurring or single-user activities are patched in place by
                                ' removing and re-adding only their appointment, which is cheaper
                                ' than reloading the whole calendar.
                                RemoveActivityFromSchedule(ACT)

                                AddActivityToSchedule(ACT)
                            End If
                            ' The task list also shows activities, so it is refreshed after every
                            ' saved change.
                            RefreshTaskList()
                        End If
                    End If
                End If
            End If
            AddHostAppplicationHandlers()
        Catch ex As Exception
            LogError.Write(ex, "Schedules_AppointmentChanging")
            ' Handlers removed at the start are restored even when the change fails, so the host
            ' events keep reaching this control.
            AddHostAppplicationHandlers()
        End Try
    End Sub

    Private Sub Schedules_SelectedAppointmentsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        Schedule1.SelectedAppointmentsChanged, ScheduleDayView.SelectedAppointmentsChanged

        Dim IsA As Boolean = False
    End Sub

    ''' <summary>
    ''' Runs when the user starts dragging an appointment, and decides whether the drag may go on.
    ''' Cleared activities are opened in the editor instead of being dragged.
    ''' </summary>
    Private Sub Schedules_AppointmentDrag(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentDragEventArgs) Handles _
        Schedule1.AppointmentDrag, ScheduleDayView.AppointmentDrag
        Try

            Dim s As Schedule = sender
            ' Dragging a date event only offers to open its contact, as a double-click does.
            If TypeOf e.Appointment.Tag Is Contact Then
                Dim OpenContact As Boolean = MessageBox.Show("Can not edit a date event from the calendar." & Chr(13) & "Go to the contact and edit this date?", "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes
                If OpenContact Then ShowContact(HostApplication, CType(e.Appointment.Tag, Contact))
            Else
                If TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                    MessageBox.Show("Can not drag a custom table entry on the calendar." & Chr(13) & Chr(13) & e.Appointment.Description, "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim ACT As Activity = e.Appointment.Tag

                    ' Recurring activities can only be changed through the editor, so dragging one
                    ' instance is cancelled at once. A Nothing tag fails the TypeOf test and
                    ' cancels the drag, but the method carries on to the check below.
                    If TypeOf e.Appointment.Tag Is Activity Then
                        If Not ACT Is Nothing Then
                            If ACT.RecurPeriod <> ActivityRecurPeriod.None Then
                                MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & Chr(13) & Chr(13) & "You need to double-click to open, then change the activity.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Else
                        e.Cancel = True
                    End If

                    ' A cleared activity opens in the editor with the same style rules as the
                    ' double-click handler: type mapping, then the extended-manager Calendar
                    ' override, then Ctrl+Alt GridEx. The drag is cancelled afterwards, so the
                    ' appointment does not move.
                    If ACT IsNot Nothing AndAlso ACT.IsCleared = True Then
                        Cursor.Current = Cursors.WaitCursor

                        Dim CursorStyle As EditStyle = GetEditStyle(odsTypesEditForms, ACT.TypeName)
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrSa Or EntityViewMode = GallanexEnumorators.EntityViewMode.ExtMgrIa Then CursorStyle = EditStyle.Calendar
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then CursorStyle = EditStyle.GridEx
                        Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, ACT, False, CursorStyle, EntityManagerExtended, EntityManagerRelation)
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedules_AppointmentDrag")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a dragged appointment is dropped. When it lands in a different owner column, the
    ''' activity is reassigned according to the "Calendar.MultipleColumns" mode, saved, and the
    ''' calendar reloaded. Contact and custom table entries pass through untouched here.
    ''' </summary>
    Private Sub Schedules_DroppingAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DroppingAppointmentEventArgs) Handles _
        Schedule1.DroppingAppointment, ScheduleDayView.DroppingAppointment
        Try
            Dim s As Schedule = sender
            If TypeOf e.Appointment.Tag Is Contact Then
            Else
                If TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                Else
                    Dim ACT As Activity
                    ACT = e.Appointment.Tag

                    ' The same recurring-instance rule as the drag handler is applied again at
                    ' drop time. A Nothing tag cancels the drop but still reaches the checks
                    ' below.
                    If TypeOf e.Appointment.Tag Is Activity Then
                        If Not ACT Is Nothing Then
                            If ACT.RecurPeriod <> ActivityRecurPeriod.None Then
                                MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & Chr(13) & Chr(13) & "You need to double-click to open, then change the activity.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Else
                        e.Cancel = True
                    End If

                    ' A cleared activity may be dropped only after the user agrees to reopen it;
                    ' otherwise the drop is cancelled.
                    If ACT IsNot Nothing AndAlso ACT.IsCleared AndAlso UnClearActivity(HostApplication, ACT) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' Owners are compared as strings. A drop inside the same column skips all of
                    ' this and changes nothing here.
                    If CStr(e.ProposedOwner) <> CStr(e.Appointment.Owner) Then

                        If ACT Is Nothing Then
                            MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
                            Exit Sub
                        End If
                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                            Case "USER"

                                ' In USER mode the target column is matched by its caption against
                                ' Column2 of the "Rules" table in odsAvailUsers. That row's KEY is
                                ' parsed as a Guid to find the new organizer grantor. If no row
                                ' matches, the activity is left unchanged.
                                Dim r As DataRow
                                For Each r In odsAvailUsers.Tables("Rules").Rows
                                    If CStr(e.ProposedOwner) = CStr(r("Column2")) Then

                                        Dim newOrganizer As CalendarDelegateGrantor
                                        newOrganizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(r("KEY").ToString))
                                        If Not ACT.Organizer Is newOrganizer Then ACT.Organizer = newOrganizer

                                        e.Appointment.Tag = ACT
                                        Dim timeless As Boolean

                                        timeless = CBool(e.Appointment.Duration.TotalDays >= 1)

                                        ' The dropped position becomes the new time range, with
                                        ' the same end-before-start clamp and the same all-day
                                        ' rule for IsTimeless as in Schedules_AppointmentChanging.
                                        ' Update is called without checking IsDirty.
                                        ACT.OccurTime = e.ProposedStartTime
                                        ACT.OccurEndTime = e.ProposedEndTime
                                        If ACT.OccurTime > ACT.OccurEndTime Then ACT.OccurEndTime = ACT.OccurTime

                                        If ACT.IsTimeless Then
                                            If timeless = False Then
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                                ACT.OccurEndTime = ACT.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                                            Else
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                            End If
                                        Else
                                            If ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1) Then
                                            Else
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                            End If
                                        End If

                                        ACT.Update()
                                        Exit For
                                    End If
                                Next
                            Case "RESOURCE"
                                Dim r As ActivityResource
                                ' In RESOURCE mode the column caption is matched against resource
                                ' names. The activity's resources are then set to a new collection
                                ' holding only that resource, and the dropped times are applied as
                                ' in the USER case.
                                For Each r In HostFramework.ActivityResources.GetResources
                                    If CStr(e.ProposedOwner) = r.Name Then
                                        Dim col As New ActivityResourceCollection
                                        col.Add(r)
                                        If ACT.Resources Is col = False Then ACT.Resources = col
                                        e.Appointment.Tag = ACT
                                        Dim timeless As Boolean
                                        timeless = CBool(e.Appointment.Duration.TotalDays >= 1)

                                        ACT.OccurTime = e.ProposedStartTime
                                        ACT.OccurEndTime = e.ProposedEndTime
                                        If ACT.OccurTime > ACT.OccurEndTime Then ACT.OccurEndTime = ACT.OccurTime

                                        If ACT.IsTimeless Then
                                            If timeless = False Then
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                                ACT.OccurEndTime = ACT.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                                            Else
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                            End If
                                        Else
                                            If ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1) Then
                                            Else
                                                ACT.IsTimeless = CBool(e.Appointment.Duration.TotalDays >= 1)
                                            End If
                                        End If

                                        ACT.Update()
                                        Exit For
                                    End If
                                Next
                            Case "TYPE"
                                Dim Types() As ActivityType
                                Dim t As ActivityType
                                Dim BoolChanged As Boolean = False

                                ' In TYPE and PRIORITYNAME modes only the type or priority whose
                                ' name equals the column caption is assigned. The dropped start
                                ' and end times are not copied to the activity in these modes, and
                                ' Update runs even when the name already matched.
                                Types = HostFramework.Activities.GetActivityTypes(False)

                                For Each t In Types
                                    If CStr(e.ProposedOwner) = t.Name Then
                                        If ACT.Type.Name <> t.Name Then
                                            ACT.Type = t
                                        End If
                                        ACT.Update()
                                        Exit For
                                    End If
                                Next
                            Case "PRIORITYNAME"
                                Dim priorities() As ActivityPriority = HostFramework.Activities.GetActivityPriorities(False)
                                Dim p As ActivityPriority
                                For Each p In priorities
                                    If CStr(e.ProposedOwner) = p.Name Then
                                        If ACT.Priority.Name <> p.Name Then
                                            ACT.Priority = p
                                        End If
                                        ACT.Update()
                                        Exit For
                                    End If
                                Next
                            ' In any other mode a cross-column drop is cancelled.
                            Case Else
                                e.Cancel = True
                        End Select
                        ' The calendar is reloaded after every cross-column drop, including a
                        ' cancelled one or one with no matching owner.
                        RefreshCalendar()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedules_DroppingAppointment")
        End Try

    End Sub

    ''' <summary>
    ''' Handles the Delete key on either schedule and clears the first selected activity through
    ''' ClearActivity. Other keys, and Delete with any modifier held, do nothing, because KeyData
    ''' must equal Keys.Delete exactly.
    ''' </summary>
    Private Sub Schedules_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        Schedule1.KeyDown, ScheduleDayView.KeyDown
        Try
            Dim s As Schedule = sender

            If s.SelectedAppointments.Count > 0 Then
                Dim applicationscheduleappointment As ScheduleAppointment = s.SelectedAppointments.Item(0)
                If e.KeyData = Keys.Delete Then
                    If TypeOf CType(sender, Schedule).SelectedAppointments(0).Tag Is Contact Then

                        ' Marking the key handled stops the control's own Delete processing from
                        ' removing a contact's date event.
                        e.Handled = True
                    Else
                        'Only columns works.. no rows / days etc.
                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                            ' In USER mode cdg is reset to the grantor of the current column, or
                            ' of the logged-in user when no column is current, as the double-click
                            ' handler does.
                            Case "USER"
                                If Not CType(sender, Schedule).CurrentOwner Is Nothing Then
                                    cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Schedule).CurrentOwner.Key))
                                Else
                                    cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord, MutableEntity).ID)
                                End If
                            Case "RESOURCE"

                            Case "TYPE"

                            Case "PRIORITYNAME"
                            Case Else
                        End Select

                    End If

                    If TypeOf applicationscheduleappointment.Tag Is Contact Then

                    Else
                        ' Custom table entries are not deleted from the calendar. Only activities
                        ' reach ClearActivity, which is given both the activity and its
                        ' appointment.
                        If TypeOf applicationscheduleappointment.Tag Is CustomSubEntityGallanex Then

                        Else
                            Dim ACT As Activity
                            Dim deleteOccurence As Boolean = _
                                (PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE")

                            ACT = applicationscheduleappointment.Tag
                            ClearActivity(ACT, applicationscheduleappointment)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors during deletion are logged, and the key press is otherwise ignored.
            LogError.Write(ex, "Schedules_KeyDown")
        End Try
    End Sub

End Class
