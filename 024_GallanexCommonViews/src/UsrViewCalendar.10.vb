' Handles mouse and edit events from the two schedule controls of the calendar view. Double-clicks
' on empty time become new activities, double-clicks on appointments open the matching editor, and
' drags or resizes become updates to the underlying activity. Each appointment's Tag decides what
' it is: a contact date event, a calendar feed entry, a custom sub-entity record or an activity.
' Only activities are edited or moved in place. The edit style comes from the type's edit-form
' settings, is forced to Simple in sub-entity list and embedded grid modes, and switches to
' AsActivityFramework while Ctrl+Alt is held. After a change the activity is saved and the
' schedule is either fully refreshed or has that one appointment removed and re-added.
Imports Act.Framework.Contacts
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports gdEvents = Google.GData.Calendar

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Janus.Windows.Schedule

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared by both schedule controls, so every access goes through the sender rather than a
    ''' fixed control. When the double-click preference is on, it creates a new activity for the
    ''' selected span. The owner defaults to the logged-in user's own delegate grantor and the type
    ''' to the preferred double-click type, and the column mode may then replace either one.
    ''' </summary>
    Private Sub Schedule1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule1.DoubleClick, ScheduleDayView.DoubleClick
        Try
            Dim EditBelow As Boolean = False
            Dim Owner As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
            Dim KindA As ActivityType
            If ((CType(sender, Schedule).View = ScheduleView.Week) Or (CType(sender, Schedule).View = ScheduleView.Month)) And EditBelow = True Then
                If Not (HostApplication Is Nothing) Then
                    ' With a host application the host opens its own calendar day; without one the
                    ' local schedule switches to day view.
                    HostApplication.UIActivityManager.ShowCalendarDay("")
                Else
                    setScheduleMode(ScheduleMode.DayView, True)
                End If

            Else
                If Schedule1.HitTest() = HitTest.InsideAppointment Then
                    ' No need
                End If
                ' The preference is compared with the exact string TRUE, so any other text leaves
                ' the double-click doing nothing.
                If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                    ' The grantor is looked up by the current user's contact record ID, so the
                    ' activity is scheduled for the user unless a column overrides it.
                    Owner = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord, MutableEntity).ID)
                    KindA = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))
                    Dim CreateNew As Boolean = True
                    If CType(sender, Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Schedule).SelectedDays.End.Date Then
                    End If

                    If CreateNew Then
                        ' In USER mode the column key holds an accessor ID as a Guid string, so
                        ' the clicked column's user becomes the owner. In TYPE mode the column
                        ' caption is taken as an activity type name. RESOURCE and PRIORITYNAME
                        ' keep the defaults.
                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                            Case "USER"
                                If (Not CType(sender, Schedule).CurrentOwner Is Nothing) Then
                                    ' New Guid throws on a key that is not in Guid form; the Catch
                                    ' below then logs it and no activity is created.
                                    Owner = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Schedule).CurrentOwner.Key))
                                Else
                                    Owner = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord, MutableEntity).ID)
                                End If
                            Case "RESOURCE"
                            Case "TYPE"
                                If (Not CType(sender, Schedule).CurrentOwner Is Nothing) Then
                                    KindA = HostFramework.Activities.GetActivityType(CType(sender, Schedule).CurrentOwner.Text)
                                End If

                            Case "PRIORITYNAME"
                        End Select
                        ' Falls back to the type returned for 1 when the preferred or column type
                        ' name gives Nothing, so KindA.Name can be read below.
                        If KindA Is Nothing Then KindA = HostFramework.Activities.GetActivityType(1)
                        If KindA Is Nothing Then KindA = HostFramework.Activities.GetActivityType(1)

                        ' The order of these three steps matters: type lookup first, then Simple
                        ' for list and grid modes, then Ctrl+Alt, which wins because it is checked
                        ' last.
                        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, KindA.Name)
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntityListMode Or EntityViewMode = GallanexEnumorators.EntityViewMode.EmbeddedGrid Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Simple
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.AsActivityFramework
                        ' Week and month views select whole days, so the activity runs from the
                        ' work start hour to the work end hour of the first selected day. For
                        ' example, a day starting at midnight with work times 8 and 17 gives 08:00
                        ' to 17:00. Only the Hours part of each work time is added, so any minutes
                        ' are dropped.
                        If CType(sender, Schedule).View = ScheduleView.Week _
                          Or CType(sender, Schedule).View = ScheduleView.Month Then
                            Dim Duration As String = HostFramework.Preferences.UserPreferences.GetStringValue("/Duration")
                            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, KindA, CType(sender, Schedule).SelectedDays.Start.AddHours(CType(sender, Schedule).WorkStartTime.Hours), CType(sender, Schedule).SelectedDays.Start.AddHours(CType(sender, Schedule).WorkEndTime.Hours), Owner, EditStyle, EntityManagerExtended, EntityManagerRelation)
                        Else
                            ' Day-type views already select a time range, which is passed
                            ' unchanged.
                            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, KindA, CType(sender, Schedule).SelectedDays.Start, CType(sender, Schedule).SelectedDays.End, Owner, EditStyle, EntityManagerExtended, EntityManagerRelation)
                        End If
                    End If
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Errors are logged under the handler name and not rethrown.
            LogError.Write(ex, "Schedule1_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Routes a double-clicked appointment by the type of its Tag; anything that is not a contact,
    ''' feed entry or custom sub-entity goes to EditActivity.
    ''' </summary>
    Private Sub Schedule1_AppointmentDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) _
  Handles Schedule1.AppointmentDoubleClick, ScheduleDayView.AppointmentDoubleClick
        Try
            If TypeOf e.Appointment.Tag Is Contact Then
                If MessageBox.Show("Can not edit a date event from the calendar." & vbCr & "Go to the contact and edit this date?", _
                 "Impact - Calendar View Plus", MessageBoxButtons.YesNo, _
                 MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Contact date events can only be changed on the contact, so the user is
                    ' offered a jump to that record.
                    ACTAPPFunctions.ShowContact(HostApplication, e.Appointment.Tag)
                End If
            ElseIf TypeOf e.Appointment.Tag Is gdEvents.EventEntry Then
                ' Feed entries are read-only here; only their description is shown.
                MessageBox.Show(e.Appointment.Description, "Impact - Calendar View Plus", _
                 MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf TypeOf e.Appointment.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                ' The custom record is opened through the entity manager whose name was stored on
                ' the appointment under EntityManagerName.
                Gallanex.Common.Classes.CustomSubEntityRelations.OpenEntity(HostFramework, e.Appointment.Tag, CStr(e.Appointment.GetValue("EntityManagerName")), EntityViewMode, EntityTabMode)

            Else
                EditActivity(e.Appointment.Tag)

            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first selected appointment's activity for editing. It returns at once when nothing
    ''' is selected. In list and grid modes the Simple style is used and no privacy check is made.
    ''' Otherwise a private activity is only opened for its organizer. The Tag is cast directly to
    ''' Activity, so the selection must be an activity appointment.
    ''' </summary>
    Private Sub Schedule1_AppointmentEdit(ByVal sender As Schedule, ByVal ShowDetails As Boolean)
        Try
            If sender.SelectedAppointments.Count = 0 Then Exit Sub

            Dim ActivityA As Activity
            If EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntityListMode Or EntityViewMode = GallanexEnumorators.EntityViewMode.EmbeddedGrid Then
                Dim SA As ScheduleAppointment = sender.SelectedAppointments.Item(0)
                ActivityA = CType(SA.Tag, Activity)
                Gallanex.Common.Classes.Activities.EditActivity(HostFramework, EntityDataMode, ActivityA, ShowDetails, Gallanex.Common.Classes.Activities.EditStyle.Simple, EntityManagerExtended, EntityManagerRelation)
            Else
                Dim Activity1 As Activity = CType(sender.SelectedAppointments.Item(0).Tag, Activity)
                Dim es As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, Activity1.TypeName)
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then es = Gallanex.Common.Classes.Activities.EditStyle.AsActivityFramework
                If Activity1.IsPrivate And (Not Activity1.IsLoggedUserOrganizer) Then
                    MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Gallanex.Common.Classes.Activities.EditActivity(HostFramework, EntityDataMode, Activity1, ShowDetails, es, EntityManagerExtended, EntityManagerRelation)
                End If
            End If
            ' The refresh runs after either branch, including after the private-activity message.
            RefreshCalendar()

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Applies an in-place move or resize to the activity before the control commits it. Contact,
    ''' feed and custom-record tags are cancelled, so those items stay where they are.
    ''' </summary>
    Private Sub Schedule1_AppointmentChanging(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeCancelEventArgs) _
        Handles Schedule1.AppointmentChanging, ScheduleDayView.AppointmentChanging
        Try
            ' Host handlers stay detached while the activity is updated; the Finally block
            ' reattaches them on every exit, including the Exit Sub returns.
            RemoveHostAppplicationHandlers()
            If TypeOf e.Appointment.Tag Is Contact Then
                e.Cancel = True
            ElseIf TypeOf e.Appointment.Tag Is gdEvents.EventEntry Then
                e.Cancel = True
            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then
                e.Cancel = True
            Else
                ' Colour and all-day toggles are left to the control without touching the
                ' activity.
                If e.PropertyChanged = AppointmentChange.Color Or e.PropertyChanged = AppointmentChange.AllDayEvent Then
                    Exit Sub
                End If
                Dim a As Activity = CType(e.Appointment.Tag, Activity)
                ' A Nothing tag is reported as an activity deleted by its organizer; the handler
                ' then returns without setting Cancel.
                If a Is Nothing Then
                    MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.None)
                    Exit Sub
                End If
                Dim AllowChange As Boolean = False
                ' A cleared activity must be un-cleared first; if the user declines, the change is
                ' cancelled.
                If a.IsCleared Then
                    If Gallanex.Common.Classes.Activities.UnClearActivity(a) = Windows.Forms.DialogResult.Yes Then
                        AllowChange = True
                    Else
                        e.Cancel = True
                    End If

                ElseIf a.IsLoggedUserOrganizer Then
                    AllowChange = True
                Else
                    AllowChange = True
                End If
                If AllowChange Then
                    ' D holds whether the appointment's duration is at least one day at the moment
                    ' the event fires.
                    Dim D As Boolean = (e.Appointment.Duration.TotalDays >= 1)
                    Dim AddTicks As Date
                    Select Case e.PropertyChanged
                        Case AppointmentChange.Description
                        Case AppointmentChange.EndTime
                            a.OccurEndTime = CDate(e.ProposedValue)
                        Case AppointmentChange.StartTime
                            a.OccurTime = CDate(e.ProposedValue)
                        Case AppointmentChange.AllDayEventTime
                            ' Moving an all-day item keeps its length: the end is the proposed
                            ' start plus the activity's DurationValue in ticks. For example, a
                            ' proposed start at midnight plus two days of ticks ends two days
                            ' later at midnight.
                            AddTicks = CDate(e.ProposedValue.addticks(a.DurationValue))
                            a.OccurTime = CDate(e.ProposedValue)
                            a.OccurEndTime = AddTicks
                    End Select
                    ' Keeps the end from falling before the start. Dragging the start past the end
                    ' leaves a zero-length activity at the new start.
                    If a.OccurTime > a.OccurEndTime Then a.OccurEndTime = a.OccurTime
                    ' The timeless flag follows whether the appointment spans a full day. When a
                    ' timeless activity is shown shorter than a day, its end is also recomputed as
                    ' the start plus the appointment's duration.
                    If a.IsTimeless Then
                        If Not D Then
                            a.IsTimeless = (e.Appointment.Duration.TotalDays >= 1)
                            a.OccurEndTime = a.OccurTime.AddTicks(e.Appointment.Duration.Ticks)
                        Else
                            a.IsTimeless = (e.Appointment.Duration.TotalDays >= 1)
                        End If
                    Else
                        If a.IsTimeless <> (e.Appointment.Duration.TotalDays >= 1) Then a.IsTimeless = (e.Appointment.Duration.TotalDays >= 1)
                    End If
                    ' Saves only when a property really changed. A non-recurring activity with
                    ' more than one user is shared, so the whole calendar is reloaded to redraw
                    ' every user's copy. Otherwise only this appointment is removed and re-added.
                    If a.IsDirty Then
                        a.Update()
                        If a.RecurPeriod = ActivityRecurPeriod.None And CType(Gallanex.Common.Classes.Activities.GetUsers(HostFramework, a), DataList(Of IData)).Count > 1 Then ' Shared activity - so u have to refresh all users of it.
                            RefreshCalendar()
                        Else
                            RemoveActivityFromSchedule(a)
                            AddActivityToSchedule(a)
                        End If
                        ' The task list is refreshed only when its panel is the selected one in
                        ' its group.
                        If Me.uiPanelGridExTasks.ParentGroup.SelectedPanel.Name = uiPanelGridExTasks.Name Then
                            RefreshTaskList(True)
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentChanging")
        Finally
            AddHostAppplicationHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at most one appointment selected. When several are selected, the first is kept and the
    ''' others are cleared, matching the edit code that reads only item 0.
    ''' </summary>
    Private Sub Schedule1_SelectedAppointmentsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Schedule1.SelectedAppointmentsChanged, ScheduleDayView.SelectedAppointmentsChanged
        Try
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_SelectedAppointmentsChanged")
        End Try
        If CType(sender, Schedule).SelectedAppointments.Count > 1 Then
            Dim SA As ScheduleAppointment = CType(sender, Schedule).SelectedAppointments(0)
            CType(sender, Schedule).SelectedAppointments.Clear()
            CType(sender, Schedule).SelectedAppointments.Add(SA)
        End If

    End Sub

    ''' <summary>
    ''' Runs when a drag starts. Contact dates, feed entries and custom records each get an
    ''' explanatory message. For activities, drags that cannot be applied directly are cancelled.
    ''' </summary>
    Private Sub Schedule1_AppointmentDrag(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentDragEventArgs) _
       Handles Schedule1.AppointmentDrag, ScheduleDayView.AppointmentDrag
        Try
            If TypeOf e.Appointment.Tag Is Contact Then
                If MessageBox.Show("Can not edit a date event from the calendar." & vbCr & "Go to the contact and edit this date?", _
                 "Impact - Calendar View Plus", MessageBoxButtons.YesNo, _
                 MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ACTAPPFunctions.ShowContact(HostApplication, e.Appointment.Tag)
                End If
            ElseIf TypeOf e.Appointment.Tag Is gdEvents.EventEntry Then
                MessageBox.Show("Can not edit a event from the calendar." & vbCr & vbCr & e.Appointment.Description, _
                    "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf TypeOf e.Appointment.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                MessageBox.Show("Can not drag a custom table entry on the calendar." & vbCr & vbCr & e.Appointment.Description, _
                    "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                Dim a As Activity = e.Appointment.Tag
                ' A recurring activity (RecurPeriod not 0) cannot have one instance moved, so the
                ' drag is cancelled with a message. A tag that is not an Activity is cancelled
                ' silently.
                If TypeOf e.Appointment.Tag Is Activity Then
                    If Not a Is Nothing Then
                        If a.RecurPeriod <> 0 Then
                            MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & vbCr & vbCr & "You need to double-click to open, then change the activity." _
                            , "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                Else
                    e.Cancel = True
                End If
                ' A cleared activity opens in its editor instead of moving, using the same style
                ' rules as new activities, and the drag is cancelled.
                If a IsNot Nothing AndAlso a.IsCleared Then
                    Dim a1 As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, a.TypeName)
                    If EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntityListMode Or EntityViewMode = GallanexEnumorators.EntityViewMode.EmbeddedGrid Then a1 = Gallanex.Common.Classes.Activities.EditStyle.Simple
                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then a1 = Gallanex.Common.Classes.Activities.EditStyle.AsActivityFramework

                    Gallanex.Common.Classes.Activities.EditActivity(HostFramework, EntityDataMode, a, False, a1, EntityManagerExtended, EntityManagerRelation)
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_AppointmentDrag")
        End Try
    End Sub

End Class
