' Keeps the calendar's schedules, timeline and task list in step with the activities and
' sub-entities it shows. RefreshTaskList rebuilds the task list from the visible Schedule1
' appointments for the selected day. The Add and Remove methods create or hide entries on
' Schedule1, ScheduleDayView and the optional Timeline. Sub-entity appointments are keyed by the
' entity ID string, and that key is how RemoveSubEntityFromSchedule finds them again. Failures are
' written to the error log; the Remove methods also fall back to RefreshCalendar.
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Relationships
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Methods"

    ''' <summary>
    ''' Rebuilds usrViewTaskList.AryActivities from scratch and then asks the task list to redraw,
    ''' so entries never pile up across calls.
    ''' </summary>
    Public Sub RefreshTaskList(ByVal ForceRefresh As Boolean)

        Try

            ' Or does not short-circuit in VB, so the panel lookup runs even when ForceRefresh is
            ' True; any exception it throws goes to the Catch below.
            If _
                ForceRefresh _
                Or UiPanelManager1.FindPanel("uiPanelGridExTasks").ParentGroup.SelectedPanel.Name = "uiPanelGridExTasks" Then

                'Only refresh if the tasklist has been selected, or a refresh is forced
                If Not usrViewTaskList Is Nothing Then
                    Dim EventEntry As ScheduleAppointment
                    ' Clearing first makes the list mirror only the appointments that pass the
                    ' filters below.
                    usrViewTaskList.AryActivities.Clear()
                    For Each EventEntry In Schedule1.Appointments
                        If EventEntry.Visible Then
                            ' An entry qualifies if it starts on the first selected day, or if the
                            ' day view's date falls in its half-open span [StartTime, EndTime); an
                            ' entry ending exactly at that date is excluded.
                            If EventEntry.StartTime.Date = Schedule1.SelectedDays.Start.Date _
                                Or (ScheduleDayView.Date >= EventEntry.StartTime And ScheduleDayView.Date < EventEntry.EndTime) Then
                                ' Contact, Google calendar and CustomSubEntityGallanex tags are
                                ' all skipped, so only the remaining tags reach the task list.
                                If TypeOf (EventEntry.Tag) Is Contact Then
                                    'We dont want contacts on the task list
                                ElseIf TypeOf (EventEntry.Tag) Is Google.GData.Calendar.EventEntry Then
                                Else
                                    ' The filter preference is compared case-insensitively, so
                                    ' "true" and "TRUE" both enable owner filtering.
                                    If TypeOf EventEntry.Tag Is CustomSubEntityGallanex Then
                                    ElseIf PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter").ToUpper = "TRUE" Then

                                        If Schedule1.MultiOwner Then
                                            If Not EventEntry.Owner Is Nothing Then
                                                ' Owners are compared as upper-cased strings, so for
                                                ' example "Sales" matches a current owner of
                                                ' "SALES".
                                                If EventEntry.Owner.ToString.ToUpper = Schedule1.CurrentOwner.Value.ToString.ToUpper Then
                                                    usrViewTaskList.AryActivities.Add(EventEntry.Tag)
                                                End If
                                            Else
                                                ' Entries with no owner are always kept, even when
                                                ' owner filtering is on.
                                                usrViewTaskList.AryActivities.Add(EventEntry.Tag)
                                            End If
                                        Else
                                            ' With a single owner there is nothing to filter by,
                                            ' so every qualifying entry is added.
                                            usrViewTaskList.AryActivities.Add(EventEntry.Tag)
                                        End If
                                    Else
                                        usrViewTaskList.AryActivities.Add(EventEntry.Tag)
                                    End If

                                End If
                            End If
                        End If
                    Next
                    usrViewTaskList.RefreshTaskListArray()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_SelectedDaysChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first Schedule1 appointment whose Key equals the entity's ID string, the key
    ''' that AddSubEntityToSchedule assigns.
    ''' </summary>
    Private Sub RemoveSubEntityFromSchedule(ByVal Entity As Gallanex.Common.Classes.CustomSubEntityGallanex)
        Try

            Dim Appointment As ScheduleAppointment = Nothing
            Dim ScheduleApp As ScheduleAppointment
            For Each ScheduleApp In Me.Schedule1.Appointments
                If ScheduleApp.Key.ToString = Entity.ID.ToString Then
                    Schedule1.Appointments.Remove(ScheduleApp)
                    ' Leaving the loop right after Remove stops the For Each from going on over
                    ' the collection it has just changed.
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' If removal fails, the whole calendar is redrawn so that no stale entry stays on
            ' screen.
            RefreshCalendar()
            LogError.Write(ex, "RemoveSubEntityFromSchedule")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a matching ScheduleAppointment and TimeLineItem for a sub-entity, tags both with it,
    ''' and adds the item to the timeline only if one exists.
    ''' </summary>
    Private Sub AddSubEntityToSchedule(ByVal ActivityProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AppointmentText As String, ByVal AppoitnmentComments As String)

        Try
            ' A Date compared with Nothing tests for the default Date value, so a missing end date
            ' collapses to the start. For example, a start of 9:00 with no end gives 9:00 to 9:00.
            If EndDate = Nothing Then
                EndDate = StartDate
            End If

            Dim Appointment As New Janus.Windows.Schedule.ScheduleAppointment(StartDate, EndDate)
            Dim Item As TimeLineItem = New TimeLineItem(StartDate, EndDate)
            ' Equal start and end, including the collapsed case above, are shown as all-day
            ' events.
            If StartDate = EndDate Then
                Appointment.AllDayEvent = True
                Item.AllDayEvent = True
            End If

            ' Null text or comments are shown as "n/a" so both controls always get a non-empty
            ' string.
            If Not AppointmentText Is Nothing Then
                Appointment.Text = AppointmentText
                Item.Text = AppointmentText
            Else
                Appointment.Text = "n/a"
                Item.Text = "n/a"
            End If
            If Not AppoitnmentComments Is Nothing Then
                Item.Comments = AppoitnmentComments
            Else
                Item.Comments = "n/a"
            End If
            Appointment.Tag = ActivityProjectSubEntity
            Item.Tag = ActivityProjectSubEntity
            Dim GroupString As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")
            ' In USER column mode the record manager becomes the appointment owner, which decides
            ' its column. The Item.Key set here is overwritten with the ID a few lines below.
            If GroupString = "USER" Then
                Appointment.Owner = CType(ActivityProjectSubEntity, Act.Framework.MutableEntities.MutableEntity).RecordManager.ToString
                Item.Key = CType(ActivityProjectSubEntity, Act.Framework.MutableEntities.MutableEntity).RecordManager.ToString
            End If
            Me.Schedule1.Appointments.Add(Appointment)
            If Not Timeline Is Nothing Then Timeline.Items.Add(Item)
            Appointment.SetValue("EntityManagerName", Me.EntityManagerProject.ManagedEntity.Name)
            Item.SetValue("EntityManagerName", Me.EntityManagerProject.ManagedEntity.Name)
            ' Keying both entries by the ID string lets RemoveSubEntityFromSchedule find the
            ' appointment later.
            Appointment.Key = CType(ActivityProjectSubEntity, Act.Framework.MutableEntities.MutableEntity).ID.ToString
            Item.Key = CType(ActivityProjectSubEntity, Act.Framework.MutableEntities.MutableEntity).ID.ToString



            Dim FieldFollowed As String
            Dim Value As String

#If COMPANY = "TECH" Then


#Else
            ' Up to four timeline group fields are read from preferences scoped to the current
            ' database. Each non-empty one is resolved as "<entity name> <field>" and its value is
            ' stored on the item under that same name.
            FieldFollowed = Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group1")
            Value = String.Empty
            ' An empty preference means the group slot is not used, and no lookup is done for it.
            If FieldFollowed <> String.Empty Then
                Value = CType(CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Me.EntityManagerProject).GetValue(ActivityProjectSubEntity), String)
                If Not Value Is Nothing Then
                    Item.SetValue(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Value.ToString)
                End If
            End If
            FieldFollowed = Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group2")
            If FieldFollowed <> String.Empty Then
                Value = CType(CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Me.EntityManagerProject).GetValue(ActivityProjectSubEntity), String)
                If Not Value Is Nothing Then
                    Item.SetValue(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Value.ToString)
                End If
            End If
            FieldFollowed = Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group3")
            If FieldFollowed <> String.Empty Then
                Value = CType(CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Me.EntityManagerProject).GetValue(ActivityProjectSubEntity), String)
                If Not Value Is Nothing Then
                    Item.SetValue(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Value.ToString)
                End If
            End If
            FieldFollowed = Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group4")
            If FieldFollowed <> String.Empty Then
                Value = CType(CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Me.EntityManagerProject).GetValue(ActivityProjectSubEntity), String)

                If Not Value Is Nothing Then
                    Item.SetValue(Me.EntityManagerProject.ManagedEntity.Name + " " + FieldFollowed, Value.ToString)
                End If

            End If
#End If
        Catch ex As Exception
            LogError.Write(ex, "AddSubEntityToSchedule")
        End Try

    End Sub


    ''' <summary>
    ''' Activities are hidden rather than removed on both schedules, but their timeline items are
    ''' removed outright. The ID is also dropped from AryActivityIDs.
    ''' </summary>
    Private Sub RemoveActivityFromSchedule(ByVal CurrentActivity As Activity)
        Try
            'remove existing entry if it exists
            Dim Appointment As ScheduleAppointment = Nothing
            Dim evententry1 As ScheduleAppointment
            For Each evententry1 In Me.Schedule1.Appointments
                If TypeOf evententry1.Tag Is Activity Then
                    ' IDs are compared as strings, so every appointment for the same activity is
                    ' hidden, not just the first.
                    If CType(evententry1.Tag, Activity).ActivityId.ToString = CurrentActivity.ActivityId.ToString Then
                        evententry1.Visible = False
                        Me.AryActivityIDs.Remove(CurrentActivity.ActivityId)
                    End If
                End If
            Next
            Dim evententry As ScheduleAppointment
            ' The day view holds its own appointments, so the same activity has to be hidden there
            ' as well.
            For Each evententry In Me.ScheduleDayView.Appointments
                If TypeOf evententry.Tag Is Activity Then
                    If CType(evententry.Tag, Activity).ActivityId.ToString = CurrentActivity.ActivityId.ToString Then
                        evententry.Visible = False
                    End If
                End If
            Next

            If Not Me.Timeline Is Nothing Then

                ' Matching items are collected first and removed in a second pass, so the Items
                ' collection is not changed while it is being enumerated.
                Dim colRemove As New ArrayList
                For Each objitem As TimeLineItem In Me.Timeline.TimeLineControl.Items
                    If TypeOf objitem.Tag Is Activity Then
                        If CType(objitem.Tag, Activity).ActivityId.ToString = CurrentActivity.ActivityId.ToString Then

                            colRemove.Add(objitem)
                        End If
                    End If
                Next
                'do the removal
                For Each objitem As TimeLineItem In colRemove
                    Me.Timeline.TimeLineControl.Items.Remove(objitem)
                Next
            End If
        Catch ex As Exception
            RefreshCalendar()
            LogError.Write(ex, "RemoveActivityFromSchedule")
        End Try
    End Sub

#End Region

#Region "Properties"

    ' HostFramework and AryActivityIDs are declared in UsrViewCalendar.3.vb, UiPanelManager1 in
    ' UsrViewCalendar.designer.vb, uiPanelGridExTasks and Contacts in the .4 and .5 designer parts.

    Friend PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    ''' <summary>
    ''' Supplies the database-scoped activity-tracking settings, while PreferencesCVP supplies the
    ''' calendar display settings.
    ''' </summary>
    Friend Preferences As Gallanex.Common.Classes.Preferences_Impact

    Friend usrViewTaskList As Gallanex.Common.Views.UsrViewTaskList
    Friend WithEvents Schedule1 As Janus.Windows.Schedule.Schedule
    Friend WithEvents ScheduleDayView As Janus.Windows.Schedule.Schedule
    ''' <summary>
    ''' May be Nothing; every use above checks for this before touching it.
    ''' </summary>
    Friend WithEvents Timeline As Gallanex.Common.Views.usrTimeLine
#End Region

End Class
