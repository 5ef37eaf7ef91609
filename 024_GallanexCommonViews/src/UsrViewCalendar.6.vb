#Region " Imports "

#Region " Directives "
Imports Act.Framework.License
Imports Act.Framework.Contacts
Imports Act.Framework.Config
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Common

Imports Act.UI
Imports Act.UI.UIManager
Imports Act.Framework.Logging

Imports Janus.Windows.Schedule
Imports Janus.Windows
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.Dock

Imports Act.Framework.Criteria
Imports System.Xml.Serialization

Imports Janus.Windows.GridEX
Imports Act.UI.Dialogs

Imports Gallanex.Common.Utilities

#End Region

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Members "

#End Region

#Region " Controls "

#End Region

#Region " UiPanelManager "

    Private Sub UiPanelManager1_PanelActivated(ByVal sender As Object, ByVal e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles UiPanelManager1.PanelActivated
        If e.Panel.Name = "uiPanelGridExTasks" Then
            ' The flag is set only on the change to visible, so activating the tasks panel again
            ' refreshes nothing until another panel has been activated and cleared the flag.
            If uiPanelGridExTasksIsVisible = False Then
                uiPanelGridExTasksIsVisible = True
                RefreshTaskList(True)
            End If
        Else
            uiPanelGridExTasksIsVisible = False
        End If
    End Sub


#End Region

#Region " Refresh Grid "
    Public Sub RefreshTaskList(ByVal ForceRefresh As Boolean)
        Try

            ' The list is rebuilt only when forced or when the tasks panel is the selected tab of
            ' its group, so a hidden list is not filled on every day change.
            If ForceRefresh = True Or UiPanelManager1.FindPanel("uiPanelGridExTasks").ParentGroup.SelectedPanel.Name = "uiPanelGridExTasks" Then
                usrViewTaskList.AryActivities.Clear()
                Dim s As Janus.Windows.Schedule.ScheduleAppointment
                For Each s In Schedule1.Appointments
                    ' Hidden appointments are skipped, which is how activities removed by
                    ' RemoveActivityFromSchedule drop out of the task list.
                    If s.Visible = True Then
                        ' A match is either a start on the selected day or a day view date inside
                        ' the appointment. The end time is excluded, so an appointment ending
                        ' exactly at that date does not count.
                        If s.StartTime.Date = Schedule1.SelectedDays.Start.Date Or _
                         (ScheduleDayView.Date >= s.StartTime And ScheduleDayView.Date < s.EndTime) Then 'only add appointments for the current day (or in week day view)

                            ' Contact, Google and sub entity appointments never reach
                            ' AryActivities from this method.
                            If TypeOf s.Tag Is Contact Then 'Contacts are added based on GridEX filtering only and not these preferences
                            ElseIf (TypeOf s.Tag Is Google.GData.Calendar.EventEntry) Then
                                'Google items are added based on GridEX filtering only and not these preferences
                            ElseIf (TypeOf s.Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex) Then
                                'do nothing - sub entity filtering is handled by FilterAppointmentsSubEntity
                            Else
                                ' The preference is compared case-insensitively, so "true" and
                                ' "True" both enable the owner filter.
                                If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter").ToUpper = "TRUE" Then
                                    If Schedule1.MultiOwner = True Then
                                        If Not s.Owner Is Nothing Then
                                            ' Owners are compared as upper-cased strings, so an
                                            ' owner differing only in case still matches the
                                            ' current owner.
                                            If s.Owner.ToString.ToUpper = Schedule1.CurrentOwner.Value.ToString.ToUpper Then
                                                usrViewTaskList.AryActivities.Add(s.Tag) 'only add tasks for the selected rep if the box is checked
                                            End If
                                        Else
                                            usrViewTaskList.AryActivities.Add(s.Tag) 'if no owner selected then just add the appointment
                                        End If
                                    Else
                                        usrViewTaskList.AryActivities.Add(s.Tag) 'if not sorting by owner then just add the appointment
                                    End If
                                Else
                                    usrViewTaskList.AryActivities.Add(s.Tag) 'if box is not checked then add the task for everyone
                                End If
                            End If
                        End If
                    End If
                Next
                usrViewTaskList.RefreshTaskListArray()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_SelectedDaysChanged")
        End Try
    End Sub

#End Region

#Region " Remove & Add SubEntity "

    ''' <summary>
    ''' Removes a SubEntity custom activity appointment from the calendar
    ''' </summary>
    ''' <param name="Entity">The SubEntity object for the activity to remove</param>
    ''' <remarks></remarks>
    Private Sub RemoveSubEntityFromSchedule(ByVal Entity As Gallanex.Common.Classes.CustomSubEntityGallanex)
        Try
            For Each s As Janus.Windows.Schedule.ScheduleAppointment In Schedule1.Appointments
                ' Matches on the key that AddSubEntityToSchedule sets to the entity ID. Only the
                ' first match is removed.
                If s.Key.ToString = Entity.ID.ToString Then
                    Schedule1.Appointments.Remove(s)
                    ' Leaving the loop straight after Remove stops the For Each from moving on
                    ' through the changed collection.
                    Exit For
                End If
            Next

        Catch ex As Exception
            'error occured likely due to attempting to remove appintment from the collection while it is enumerating
            'The call was moved into the catch block so that users with removing appointments already see the change if all goes well here.
            RefreshCalendar()
            LogError.Write(ex, "RemoveSubEntityFromSchedule")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a SubEntity custom activity appointment to the calendar
    ''' </summary>
    ''' <param name="Entity">The SubEntity object for the activity to add</param>
    ''' <param name="StartDate">The start date for the appointment</param>
    ''' <param name="EndDate">The end date (if any) for the appointment</param>
    ''' <remarks></remarks>
    Private Sub AddSubEntityToSchedule(ByVal Entity As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AppointmentText As String, ByVal EntityManagerName As String)
        Try
            ' Date.MinValue means no end date. The appointment then becomes a single all-day
            ' event.
            If EndDate = Date.MinValue Then EndDate = StartDate

            Dim s As New Janus.Windows.Schedule.ScheduleAppointment(StartDate, EndDate)
            Dim i As New Janus.Windows.TimeLine.TimeLineItem(StartDate, EndDate)
            If StartDate = EndDate Then
                s.AllDayEvent = True
                i.AllDayEvent = True
            End If

            s.Text = AppointmentText
            i.Text = AppointmentText

            s.Tag = Entity
            i.Tag = Entity

            Dim setting As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")
            ' The comparison is case-sensitive, so only the exact value "USER" assigns an owner
            ' column.
            If setting = "USER" Then
                s.Owner = Entity.RecordManager.ToString
                i.Key = Entity.RecordManager.ToString
            End If

            Schedule1.Appointments.Add(s)
            Timeline1.Items.Add(i)

            s.SetValue("EntityManagerName", EntityManagerName)
            i.SetValue("EntityManagerName", EntityManagerName)
            s.Key = Entity.ID.ToString
            If setting <> "USER" Then i.Key = Entity.ID.ToString

        Catch ex As Exception
            LogError.Write(ex, "AddSubEntityToSchedule")
        End Try
    End Sub

#End Region

#Region " Remove & Add Activity "

    Private Sub RemoveActivityFromSchedule(ByVal CurrentActivity As Activity)
        Try
            'REMOVE ACTIVITY
            For Each s As Janus.Windows.Schedule.ScheduleAppointment In Schedule1.Appointments
                If TypeOf (s.Tag) Is Activity Then
                    If CType(s.Tag, Activity).ActivityId.ToString = CurrentActivity.ActivityId.ToString Then
                        ' Matching activities are hidden rather than removed. There is no Exit
                        ' For, so every appointment with this ID is hidden.
                        s.Visible = False
                        ' ArrayList.Remove removes only the first equal element and does nothing
                        ' if the ID is absent.
                        AryActivityIDs.Remove(CurrentActivity.ActivityId)

                    End If
                End If
            Next

            ' The day view keeps its own appointments, so they have to be hidden separately.
            For Each s As Janus.Windows.Schedule.ScheduleAppointment In ScheduleDayView.Appointments
                If TypeOf (s.Tag) Is Activity Then
                    If CType(s.Tag, Activity).ActivityId.ToString = CurrentActivity.ActivityId.ToString Then
                        s.Visible = False
                    End If
                End If
            Next

        Catch ex As Exception
            'error occured likely due to attempting to remove appintment from the collection while it is enumerating
            'The call was moved into the catch block so that users with removing appointments already see the change if all goes well here.
            RefreshCalendar()
            LogError.Write(ex, "RemoveActivityFromSchedule")
        End Try
    End Sub


#End Region

End Class
