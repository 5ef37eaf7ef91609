' Handles mouse and drag events from the two schedule controls, Schedule1 and ScheduleDayView,
' which share every handler here and are always read through the sender. Double-clicking empty
' space can create a new activity, and double-clicking an appointment opens an editor chosen by
' the type of the appointment's Tag. Resizing, moving and dropping an appointment write the new
' times, organizer, resource, type or priority back to the Activity in that Tag and save it. Only
' Activity tags are changed; Contact dates, Google calendar EventEntry items and custom sub-entity
' entries are refused or left alone. The editor form comes from the per-type setting in
' odsTypesEditForms, is forced to ACT in the interactions view modes, and Ctrl+Alt switches it to
' the full dialog. After a save the view is brought up to date either by RefreshCalendar or by
' removing and re-adding the one activity.
Imports Act.Framework
Imports Act.UI
Imports Act.Shared
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Act.Framework.ContactFilters

Imports Gallanex
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.TeleMarketing


Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared by both schedule controls, so every property is read from the sender rather than from
    ''' Schedule1. Any exception is logged and the double-click is otherwise ignored.
    ''' </summary>
    Private Sub Schedule1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.DoubleClick, ScheduleDayView.DoubleClick
        Try
            Dim ClickInSelectedOwner As Boolean = False
            ' In week or month view, when ClickInSelectedOwner is set, the double-click switches
            ' to a day view and stops. It goes through the host's calendar day screen when a host
            ' application exists, and otherwise changes this control's own mode.
            If CType(sender, Janus.Windows.Schedule.Schedule).View = Janus.Windows.Schedule.ScheduleView.WeekView Or CType(sender, Janus.Windows.Schedule.Schedule).View = Janus.Windows.Schedule.ScheduleView.MonthView Then
                If ClickInSelectedOwner Then
                    If HostApplication IsNot Nothing Then
                        HostApplication.UIActivityManager.ShowCalendarDay("")
                    Else
                        Me.setScheduleMode(ScheduleMode.DayView, True)
                    End If
                    Exit Sub
                End If
            End If
            If Schedule1.HitTest = Janus.Windows.Schedule.HitTest.BeyondDaysOnView Then

            End If

            ' A new activity is only created when the "Schedule.MouseDoubleClick" preference
            ' equals "TRUE". Otherwise the double-click does nothing further.
            If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                ' The defaults are the logged-in user's own delegate grantor, looked up by their
                ' contact record ID, and the activity type named in the
                ' "Schedule.MouseDoubleClickActivityType" preference. The column the user clicked
                ' may override either of them below.
                Dim mCalDelegate As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                Dim mAcType As ActivityType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))
                Dim DateSelected As Boolean = True

                If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Date Then
                End If

                If DateSelected Then
                    ' The column-split preference decides what a column stands for. Under USER,
                    ' the column key names the organizer. Under TYPE, the column text is an
                    ' activity type name. Under RESOURCE and PRIORITYNAME the defaults are kept.
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            If CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                ' The owner key must be a GUID string. If it is not, New Guid
                                ' throws, the Catch logs the error and no activity is created.
                                mCalDelegate = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                            Else
                                mCalDelegate = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                            End If
                        Case "RESOURCE"
                        Case "TYPE"
                            If CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                mAcType = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                            End If
                        Case "PRIORITYNAME"
                    End Select

                    ' If neither lookup produced a type, the activity type with ID 1 is used, so
                    ' mAcType.Name below has a type to read.
                    If mAcType Is Nothing Then
                        mAcType = HostFramework.Activities.GetActivityType(1)
                    End If

                    If mAcType Is Nothing Then
                        mAcType = HostFramework.Activities.GetActivityType(1)
                    End If

                    ' The edit style is settled in order of precedence: first the per-type
                    ' setting, then ACT for the interactions view modes, then Ctrl+Alt, which
                    ' forces the full dialog and wins over both.
                    Dim editStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, mAcType.Name)
                    If EntityViewMode = EntityViewMode.InteractionsByActivityDateTime Or EntityViewMode = EntityViewMode.InteractionsByActivityDate Then
                        editStyle = Classes.Activities.EditStyle.ACT
                    End If

                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        editStyle = Classes.Activities.EditStyle.ES_FULL_DIALOG
                    End If

                    ' A week or month selection covers whole days, so the times are built from the
                    ' selected day's start plus whole work hours. For example, with WorkStartTime
                    ' 8:30 and WorkEndTime 17:00 the activity runs 08:00 to 17:00, because only
                    ' .Hours is added and the minutes are dropped.
                    If CType(sender, Janus.Windows.Schedule.Schedule).View = Janus.Windows.Schedule.ScheduleView.WeekView Or CType(sender, Janus.Windows.Schedule.Schedule).View = Janus.Windows.Schedule.ScheduleView.MonthView Then
                        Dim duration As String = HostFramework.Preferences.UserPreferences.GetStringValue("/Duration")
                        Classes.Activities.NewActivity(CType(HostApplication, ActApplication), HostFramework, EntityDataMode, mAcType, CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start.AddHours(CType(sender, Janus.Windows.Schedule.Schedule).WorkStartTime.Hours), CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start.AddHours(CType(sender, Janus.Windows.Schedule.Schedule).WorkEndTime.Hours), mCalDelegate, editStyle, EntityManagerExtended, EntityManagerRelation)
                    Else
                        ' The day view passes the exact selected time range as the start and end
                        ' of the new activity.
                        Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, mAcType, CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start, CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End, mCalDelegate, editStyle, EntityManagerExtended, EntityManagerRelation)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_DoubleClick")
        End Try
    End Sub

    Private Sub Schedule1_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles ScheduleDayView.AppointmentDoubleClick, Schedule1.AppointmentDoubleClick
        Try
            ' The tag type decides the behaviour: a Contact is a contact date, an EventEntry
            ' is an external calendar event, a CustomSubEntityGallanex is a custom entry, and
            ' anything else is treated as an activity.
            If TypeOf e.Appointment.Tag Is Contact Then
                ' Contact date events cannot be edited here. Answering Yes opens the contact
                ' record instead.
                If MessageBox.Show("Can not edit a date event from the calendar." & vbCr & "Go to the contact and edit this date?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ShowContact(HostApplication, e.Appointment.Tag)
                End If
            ElseIf TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then
                ' External calendar events are read-only, and only their description is shown.
                MessageBox.Show(e.Appointment.Description, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                If 1 = 1 Then
                    SubItemEdit(e.Appointment.Tag)
                Else
                    Dim SubItemTypeName As String = ""
                    CustomSubEntityRelations.OpenEntity(HostApplication, HostFramework, e.Appointment.Tag, e.Appointment.GetValue("EntityManagerName"), EntityViewMode, EntityTabMode)
                End If
            Else
                ' Any other tag, Activity included, goes to EditActivity.
                EditActivity(e.Appointment.Tag)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when other code calls it with the schedule control.
    ''' ShowDetails is passed straight to the editor. Only the first selected appointment is edited,
    ''' and SelectedAppointmentsChanged keeps at most one selected anyway.
    ''' </summary>
    Private Sub Schedule1_AppointmentEdit(ByVal sender As Janus.Windows.Schedule.Schedule, ByVal ShowDetails As Boolean)
        Try
            If Not sender.SelectedAppointments.Count = 0 Then
                ' In the interactions view modes, the privacy check is skipped and the ACT editor
                ' is always used.
                If EntityViewMode = EntityViewMode.InteractionsByActivityDateTime Or EntityViewMode = EntityViewMode.InteractionsByActivityDate Then
                    Dim sapp As Janus.Windows.Schedule.ScheduleAppointment = sender.SelectedAppointments(0)
                    Dim Activity As Activity = sapp.Tag
                    Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, Activity, ShowDetails, Classes.Activities.EditStyle.ACT, EntityManagerExtended, EntityManagerRelation)
                Else
                    Dim Activity As Activity = sender.SelectedAppointments(0).Tag

                    Dim EditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, Activity.TypeName)
                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        EditStyle = Classes.Activities.EditStyle.ES_FULL_DIALOG
                    End If

                    ' A private activity is opened only by its organizer. Anyone else just gets a
                    ' message.
                    If Activity.IsPrivate And Not Activity.IsLoggedUserOrganizer Then
                        MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Cursor.Current = Cursors.WaitCursor
                        Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, Activity, ShowDetails, EditStyle, EntityManagerExtended, EntityManagerRelation)
                    End If
                End If

                ' The calendar is refreshed on every path once an appointment was selected,
                ' including after the private-activity message.
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once for each property the user changes. The change is written to the Activity and
    ''' saved at once, instead of waiting for the control to commit it.
    ''' </summary>
    Private Sub Schedule1_AppointmentChanging(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeCancelEventArgs) Handles ScheduleDayView.AppointmentChanging, Schedule1.AppointmentChanging
        Try
            ' Selection changes are ignored before the host handlers are removed, so there is
            ' nothing to restore on this exit.
            If e.PropertyChanged = Janus.Windows.Schedule.AppointmentChange.IsSelected Then Exit Sub
            ' Host handlers stay detached while this handler writes the activity. They are
            ' added back at the end of the Try block, or in the Catch.
            RemoveHostAppplicationHandlers()
            ' Setting e.Cancel makes the control undo the resize or move for tags that are not
            ' activities.
            If TypeOf e.Appointment.Tag Is Contact Then
                e.Cancel = True
            ElseIf TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then
                ' Do nothing
                e.Cancel = True
            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                ' Do nothing
                e.Cancel = True
            Else
                ' Reminder and owner changes pass through without touching the activity. The
                ' handlers must be re-added before this early exit, as on every other exit path.
                If e.PropertyChanged = Janus.Windows.Schedule.AppointmentChange.ReminderTimeSpan Or e.PropertyChanged = Janus.Windows.Schedule.AppointmentChange.Owner Then AddHostAppplicationHandlers() : Exit Sub

                ' A Nothing tag means the activity has been deleted. The message below reports
                ' this and the change is not applied.
                Dim Activity As Activity = e.Appointment.Tag
                If Activity Is Nothing Then
                    MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.None)
                    AddHostAppplicationHandlers()
                    Exit Sub
                End If
                Dim ChangeAllowed As Boolean = False
                ' A cleared activity must be un-cleared through the dialog first. Any answer other
                ' than Yes cancels the change.
                If Activity.IsCleared Then
                    Dim r As DialogResult = Classes.Activities.UnClearActivity(Me.HostApplication, Activity)
                    If r = Windows.Forms.DialogResult.Yes Then
                        ChangeAllowed = True
                    Else
                        e.Cancel = True
                    End If
                ElseIf Activity.IsLoggedUserOrganizer Then
                    ChangeAllowed = True
                Else
                    ChangeAllowed = True
                End If

                If ChangeAllowed Then
                    ' True when the appointment as it stands spans at least a whole day. This is
                    ' read before the proposed value is written to the Activity.
                    Dim IsOriginalOneDayEvent As Boolean = e.Appointment.Duration.TotalDays >= 1
                    Select Case e.PropertyChanged
                        Case Janus.Windows.Schedule.AppointmentChange.End
                            Activity.OccurEndTime = e.ProposedValue
                        Case Janus.Windows.Schedule.AppointmentChange.Start
                            Activity.OccurTime = e.ProposedValue
                        Case Janus.Windows.Schedule.AppointmentChange.StartAndEnd
                            ' A move keeps the activity's length by adding DurationValue as ticks
                            ' to the proposed start. For example, a one-hour activity moved to
                            ' 14:00 ends at 15:00.
                            Dim NewEnd As Date = e.ProposedValue.addticks(Activity.DurationValue)

                            Activity.OccurTime = e.ProposedValue
                            Activity.OccurEndTime = NewEnd

                    End Select

                    ' Keeps the rule that the end never falls before the start. A resize that
                    ' drags the end past the start collapses the activity to zero length.
                    If Activity.OccurTime > Activity.OccurEndTime Then
                        Activity.OccurEndTime = Activity.OccurTime
                    End If

                    ' The timeless (all-day) flag is brought into line with whether the
                    ' appointment spans at least a day. If a timeless activity was shorter than a
                    ' day, its end is rebuilt from the start plus the appointment's duration. For
                    ' example, a 2-hour appointment gives IsTimeless False and an end 2 hours
                    ' after the start.
                    If Activity.IsTimeless Then
                        If Not IsOriginalOneDayEvent Then
                            Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                            Activity.OccurEndTime = Activity.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                        Else
                            Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                        End If
                    ElseIf Not Activity.IsTimeless = (e.Appointment.Duration.TotalDays >= 1) Then
                        Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                    End If

                    ' Saves only when one of the assignments above actually changed the activity.
                    If Activity.IsDirty Then
                        Activity.Update()

                        ' A non-recurring activity with more than one user is reloaded with a full
                        ' refresh. In every other case only this activity's appointment is removed
                        ' and added back.
                        If Activity.RecurPeriod = ActivityRecurPeriod.NoRecurrence And Classes.Activities.GetUsers(HostFramework, Activity).Count > 1 Then
                            RefreshCalendar()
                        Else
                            RemoveActivityFromSchedule(Activity)
                            AddActivityToSchedule(Activity)
                        End If
                        ' The task list is reloaded only when the tasks panel is the selected
                        ' panel in its group.
                        If CType(Me.uiPanelGridExTasks.ParentGroup.SelectedPanel, Windows.Forms.Control).Name = Me.uiPanelGridExTasks.Name Then
                            RefreshTaskList(True)
                        End If
                    End If

                End If
            End If
            AddHostAppplicationHandlers()
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentChanging")
            ' The handlers are restored even after an error, so the host's events are not left
            ' detached.
            AddHostAppplicationHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Enforces a single selection by keeping the first selected appointment and clearing the rest.
    ''' If clearing and re-adding raise this event again, the count is then 1 and nothing more
    ''' happens.
    ''' </summary>
    Private Sub Schedule1_SelectedAppointmentsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScheduleDayView.SelectedAppointmentsChanged, Schedule1.SelectedAppointmentsChanged
        Try
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_SelectedAppointmentsChanged")
        End Try
        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedAppointments.Count > 1 Then
            Dim FirstAppnt As Janus.Windows.Schedule.ScheduleAppointment = CType(sender, Janus.Windows.Schedule.Schedule).SelectedAppointments(0)
            CType(sender, Janus.Windows.Schedule.Schedule).SelectedAppointments.Clear()
            CType(sender, Janus.Windows.Schedule.Schedule).SelectedAppointments.Add(FirstAppnt)
        End If
    End Sub

    ''' <summary>
    ''' Runs when a drag starts and decides whether it may go on. Recurring instances and
    ''' non-activity tags are stopped, and cleared activities are opened in an editor instead.
    ''' </summary>
    Private Sub Schedule1_AppointmentDrag(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentDragEventArgs) Handles ScheduleDayView.AppointmentDrag, Schedule1.AppointmentDrag
        Try
            If TypeOf e.Appointment.Tag Is Contact Then
                If MessageBox.Show("Can not edit a date event from the calendar." & vbCr & "Go to the contact and edit this date?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ShowContact(HostApplication, e.Appointment.Tag)
                End If
            ElseIf TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then
                MessageBox.Show("Can not edit a event from the calendar." & vbCr & vbCr & e.Appointment.Description, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                MessageBox.Show("Can not drag a custom table entry on the calendar." & vbCr & vbCr & e.Appointment.Description, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The tag is converted before its type is tested. A tag that is neither an
                ' Activity nor Nothing therefore throws here and is logged by the Catch.
                Dim Activity As Activity = e.Appointment.Tag
                If TypeOf e.Appointment.Tag Is Activity Then
                    If Not Activity Is Nothing Then
                        ' A single instance of a recurring activity cannot be dragged. The message
                        ' tells the user to open the activity and edit it instead.
                        If Not Activity.RecurPeriod = ActivityRecurPeriod.NoRecurrence Then
                            MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & vbCr & vbCr & "You need to double-click to open, then change the activity.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                Else
                    e.Cancel = True
                End If

                ' A cleared activity is not dragged. Its editor is opened with details hidden, and
                ' the drag is cancelled.
                If Activity IsNot Nothing AndAlso Activity.IsCleared Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim EditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, Activity.TypeName)
                    ' The edit style follows the same precedence as a double-click: per-type
                    ' setting, then ACT in the interactions modes, then Ctrl+Alt.
                    If EntityViewMode = EntityViewMode.InteractionsByActivityDateTime Or EntityViewMode = EntityViewMode.InteractionsByActivityDate Then
                        EditStyle = Classes.Activities.EditStyle.ACT
                    End If

                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        EditStyle = Classes.Activities.EditStyle.ES_FULL_DIALOG
                    End If

                    Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, Activity, False, EditStyle, EntityManagerExtended, EntityManagerRelation)
                    e.Cancel = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDrag")
        End Try
    End Sub


    ''' <summary>
    ''' Runs when an appointment is dropped and supplies the proposed owner, start and end. Tags
    ''' that are Contacts, external events or custom entries fall through unchanged.
    ''' </summary>
    Private Sub Schedule1_DroppingAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DroppingAppointmentEventArgs) Handles ScheduleDayView.DroppingAppointment, Schedule1.DroppingAppointment
        Try
            If TypeOf e.Appointment.Tag Is Contact Then
            ElseIf TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then
            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
            Else
                Dim Activity As Activity = e.Appointment.Tag
                If TypeOf e.Appointment.Tag Is Activity Then
                    If Not Activity Is Nothing Then
                        If Not Activity.RecurPeriod = ActivityRecurPeriod.NoRecurrence Then
                            MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & vbCr & vbCr & "You need to double-click to open, then change the activity.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                Else
                    e.Cancel = True
                End If

                ' As in AppointmentChanging, a cleared activity must be un-cleared first, or the
                ' drop is cancelled.
                If Activity IsNot Nothing AndAlso Activity.IsCleared Then
                    Dim r As DialogResult = Classes.Activities.UnClearActivity(Me.HostApplication, Activity)
                    If r <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                ' Only a drop into a different column is handled here. The column text is read as
                ' a user, resource, type or priority, depending on the "Calendar.MultipleColumns"
                ' preference.
                If e.ProposedOwner <> e.Appointment.Owner Then
                    ' Need to update the owner: Scheduled by
                    If Activity Is Nothing Then
                        MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.None)
                        Exit Sub
                    End If

                    Dim SchedulePreferenceFirstSplit As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")
                    If SchedulePreferenceFirstSplit = "USER" Then
                        ' In the odsAvailUsers "Rules" table, Column2 holds the column text and
                        ' KEY holds the user's GUID. The grantor for the first matching row
                        ' becomes the organizer.
                        For Each mRow As System.Data.DataRow In odsAvailUsers.Tables("Rules").Rows
                            If e.ProposedOwner = mRow("Column2") Then
                                Dim NewCalDelegate As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(mRow("KEY").ToString))
                                If Not Activity.Organizer Is NewCalDelegate Then
                                    Activity.Organizer = NewCalDelegate
                                End If
                                e.Appointment.Tag = Activity
                                ' Code - repetead from above
                                Dim IsOriginalOneDayEvent As Boolean = e.Appointment.Duration.TotalDays >= 1
                                ' The drop sets both times straight from the proposed start and
                                ' end. The end clamp and the timeless-flag sync that follow match
                                ' AppointmentChanging.
                                Activity.OccurTime = e.ProposedStartTime
                                Activity.OccurEndTime = e.ProposedEndTime

                                If Activity.OccurTime > Activity.OccurEndTime Then
                                    Activity.OccurEndTime = Activity.OccurTime
                                End If

                                If Activity.IsTimeless Then
                                    If Not IsOriginalOneDayEvent Then
                                        Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                        Activity.OccurEndTime = Activity.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                                    Else
                                        Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                    End If
                                ElseIf Not Activity.IsTimeless = (e.Appointment.Duration.TotalDays >= 1) Then
                                    Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                End If
                                ' End of Code - repetead from above
                                Activity.Update()
                                ' The first match wins, so if two rows share the same display
                                ' text, the later row is never used.
                                Exit For
                            End If
                        Next
                    ElseIf SchedulePreferenceFirstSplit = "RESOURCE" Then
                        For Each mActivityResource As ActivityResource In HostFramework.ActivityResources.GetResources
                            If e.ProposedOwner = mActivityResource.Name Then
                                ' The activity's resources are replaced by a one-item collection
                                ' holding only the resource whose name matches the column.
                                Dim newRs As New ActivityResourceCollection
                                newRs.Add(mActivityResource)
                                If Not Activity.Resources Is newRs Then
                                    Activity.Resources = newRs
                                End If
                                e.Appointment.Tag = Activity
                                Dim IsOriginalOneDayEvent As Boolean = e.Appointment.Duration.TotalDays >= 1
                                Activity.OccurTime = e.ProposedStartTime
                                Activity.OccurEndTime = e.ProposedEndTime

                                If Activity.OccurTime > Activity.OccurEndTime Then
                                    Activity.OccurEndTime = Activity.OccurTime
                                End If

                                If Activity.IsTimeless Then
                                    If Not IsOriginalOneDayEvent Then
                                        Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                        Activity.OccurEndTime = Activity.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                                    Else
                                        Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                    End If
                                ElseIf Not Activity.IsTimeless = (e.Appointment.Duration.TotalDays >= 1) Then
                                    Activity.IsTimeless = e.Appointment.Duration.TotalDays >= 1
                                End If
                                Activity.Update()
                                Exit For
                            End If
                        Next
                    ElseIf SchedulePreferenceFirstSplit = "TYPE" Then
                        Dim ActivityTypeSameAsProposedOwner As Boolean = False
                        ' Under a TYPE split only the activity type is changed and saved. The
                        ' dropped start and end are not written here.
                        For Each mActivityType As ActivityType In HostFramework.Activities.GetActivityTypes(False)
                            If e.ProposedOwner = mActivityType.Name Then
                                If Not Activity.Type.Name = mActivityType.Name Then
                                    Activity.Type = mActivityType
                                End If
                                Activity.Update()
                                Exit For
                            End If
                        Next
                    ElseIf SchedulePreferenceFirstSplit = "PRIORITYNAME" Then
                        ' Under a PRIORITYNAME split only the priority is changed and saved. As
                        ' with types, the times are not written here.
                        For Each mActivityPriority As ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
                            If e.ProposedOwner = mActivityPriority.Name Then
                                If Not Activity.Priority.Name = mActivityPriority.Name Then
                                    Activity.Priority = mActivityPriority
                                End If
                                Activity.Update()
                                Exit For
                            End If
                        Next
                    Else
                        ' Any other split value cancels the cross-column drop.
                        e.Cancel = True
                    End If

                    ' A full refresh follows every cross-column drop, including one where no
                    ' column matched and nothing was saved.
                    RefreshCalendar()

                End If
            End If

        Catch ex As Exception
            ' Errors are logged, and the drop itself is not cancelled here.
            LogError.Write(ex, "Schedule1_DroppingAppointment")
        End Try
    End Sub

End Class
