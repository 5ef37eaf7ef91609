' Bulk-edits Act! activities through dialogs: it changes fields, reschedules, reassigns organizers
' and duplicates activities. Each operation comes in a grid-driven form and a list-driven form.
' The grid forms read the "ACTIVITY ActivityId" column of each selected row and reload that
' activity through GetActivityListByGuid. The list forms work directly on the supplied Activity
' objects. Every edit is saved with Update and then announced through a shared event
' (EventAfterChange, EventAfterReschedule or EventAfterReAssign), so listeners see each activity
' once it has been persisted.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Shared
Imports Act.Shared.Collections
Imports System.Web.HttpUtility
Imports Act.Utility
Imports Act.Utility.Seriate
Imports Act.Shared.Enumerations.Activity
Imports System.Windows.Forms
Imports System.IO.Path
Imports DevExpress.XtraEditors
Imports Act.Framework.Submittals
Imports Gallanex.Common.Toolkit.SearchHandler
Imports Gallanex.Common.Toolkit.ContactHandlerUtility
Imports Gallanex.Common.Utilities

Partial Public Class Activities

#Region "ChangeActivities"

    ''' <summary>
    ''' Opens the change dialog for the activities selected in the grid and applies only the fields
    ''' whose checkboxes are ticked. It returns OK after applying the changes, or DialogResult.None
    ''' when the dialog is cancelled.
    ''' </summary>
    Public Shared Function ChangeActivities(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal sType As String) As Windows.Forms.DialogResult
        Try

            Dim objActivity As Act.Framework.Activities.ActivityList = Nothing
            ' Only the first selected row is read here, and the loop exits at once. That activity
            ' seeds the dialog's initial values.
            For Each row As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                objActivity = GetActivityListByGuid(HostFramework, row.GetRow.DataRow.Item("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.FirstInstance)
                Exit For
            Next


            ' The form is built around the first selected activity, so the selection must not be
            ' empty by this point.
            Using frmChange As New frmActivityChange(HostApplication, HostFramework, objActivity(0))

            frmChange.SetPanelTitle("Change these " & mGrid.SelectedItems.Count().ToString & " activities?")

            ' Pre-ticks the checkbox for the field the caller asked about. Any other sType value
            ' leaves every box unticked and lets the user choose.
            Select Case sType
                Case "PRIORITY"
                    frmChange.chkPriority.Checked = True
                Case "TYPE"
                    frmChange.chkType.Checked = True
                Case "REGARDING"
                    frmChange.chkRegarding.Checked = True
                Case "DATE"
                    frmChange.chkDate.Checked = True
                Case "LOCATION"
                    frmChange.chkLocation.Checked = True
            End Select

            ' The selected type and priority are read once, outside the loop, so every row
            ' receives the same values.
            If frmChange.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim objActivityType As Act.Framework.Activities.ActivityType = frmChange.SelectedType
                Dim objPriority As Act.Framework.Activities.ActivityPriority = frmChange.SelectedPriority
                For Each row As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    Try
                        ' Each row is reloaded by its Guid rather than reusing the instance loaded
                        ' earlier, so every selected activity is edited from freshly loaded data.
                        objActivity = GetActivityListByGuid(HostFramework, row.GetRow.DataRow.Item("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.FirstInstance)

                    Catch ex As Exception
                        ' A lookup failure is logged and the row is skipped. The rest of the batch
                        ' keeps going instead of aborting.
                        LogError.Write(ex, "ChangeActivities:cActivityList")
                        objActivity = Nothing
                    End Try

                    If objActivity Is Nothing OrElse objActivity.Count = 0 Then
                        Continue For
                    End If
                    If frmChange.isDateChecked Then
                        ' Moves the activity to the chosen day but keeps its original time of day.
                        ' A 14:30–15:00 activity becomes 14:30–15:00 on the calendar date picked
                        ' in the dialog.
                        Dim dtStart As DateTime = frmChange.calDate.Value.AddTicks(objActivity(0).OccurTime.TimeOfDay.Ticks)
                        Dim dtEnd As DateTime = frmChange.calDate.Value.AddTicks(objActivity(0).OccurEndTime.TimeOfDay.Ticks)
                        ' When the original end time of day is earlier than the start, as with
                        ' 23:00–01:00, the end is clamped to the start. The moved activity then
                        ' has zero length instead of ending before it begins.
                        If dtEnd < dtStart Then dtEnd = dtStart
                        objActivity(0).OccurTime = dtStart
                        objActivity(0).OccurEndTime = dtEnd
                        ' These checks run after assignment, against the values the activity
                        ' object now reports, and keep both the occurrence and the base start/end
                        ' pairs ordered.
                        If objActivity(0).OccurEndTime < objActivity(0).OccurTime Then objActivity(0).OccurEndTime = objActivity(0).OccurTime
                        If objActivity(0).EndTime < objActivity(0).StartTime Then objActivity(0).EndTime = objActivity(0).StartTime
                    End If
                    If frmChange.isTypeChecked Then
                        Console.WriteLine(objActivityType.ToString)
                        Console.WriteLine(objActivity(0).Type.ToString)
                        objActivity(0).Type = objActivityType
                    End If
                    If frmChange.isPriorityChecked Then
                        Console.WriteLine(objPriority.ToString)
                        Console.WriteLine(objActivity(0).Priority.ToString)
                        objActivity(0).Priority = objPriority
                    End If
                    If frmChange.isRegardingChecked Then objActivity(0).Regarding = frmChange.SelectedRegarding
                    If frmChange.isLocationChecked Then objActivity(0).Location = frmChange.SelectedLocation
                    ' In this overload the alarm lead time is set but IsAlarmed is left as it was.
                    ' The list overload below updates both.
                    If frmChange.isAlarmChecked Then objActivity(0).LeadMinutes = frmChange.SelectedAlarm
                    ' Update persists the edited activity. The event is raised only after it
                    ' returns, so handlers see saved data.
                    objActivity(0).Update()

                    RaiseEvent EventAfterChange(objActivity(0))
                Next
                ' This is reached only after the OK branch, so the value returned here is OK.
                Return frmChange.DialogResult
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        ' Returned when the dialog is closed with anything other than OK.
        Return DialogResult.None
    End Function

    ''' <summary>
    ''' Same dialog flow as the grid overload, but it edits the supplied Activity objects directly.
    ''' It also supports the contacts, duration and full start/end date options. ActivityList must
    ''' contain at least one item, because item 0 seeds the form.
    ''' </summary>
    Public Shared Function ChangeActivities(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal sType As String) As Windows.Forms.DialogResult
        Try
            Using frmChange As New frmActivityChange(HostApplication, HostFramework, ActivityList(0))

            ' The title reports the list count, so it matches the number of activities the loop
            ' will touch.
            frmChange.SetPanelTitle("Change these " & ActivityList.Count().ToString & " activities?")

            Select Case sType
                Case "PRIORITY"
                    frmChange.chkPriority.Checked = True
                Case "TYPE"
                    frmChange.chkType.Checked = True
                Case "REGARDING"
                    frmChange.chkRegarding.Checked = True
                Case "DATE"
                    frmChange.chkDate.Checked = True
                Case "LOCATION"
                    frmChange.chkLocation.Checked = True
            End Select

            If frmChange.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim objActivityType As Act.Framework.Activities.ActivityType = frmChange.SelectedType
                Dim objPriority As Act.Framework.Activities.ActivityPriority = frmChange.SelectedPriority

                For Each objActivity As Act.Framework.Activities.Activity In ActivityList
                    ' Replaces the whole contact set of every activity with the dialog's
                    ' selection, rather than adding to it.
                    If frmChange.isContactsChecked Then
                        objActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(frmChange.SelectedContacts)
                    End If
                    ' With both duration and date ticked, the dialog's explicit start and end are
                    ' written to StartTime and EndTime as they stand.
                    If frmChange.isDurationChecked And frmChange.isDateChecked Then
                        objActivity.StartTime = frmChange.SelectedStartDate
                        objActivity.EndTime = frmChange.SelectedEndDate
                    ElseIf frmChange.isDurationChecked And Not frmChange.isDateChecked Then
                        objActivity.EndTime = objActivity.StartTime + frmChange.SelectedDurationTimeSpan
                    ElseIf Not frmChange.isDurationChecked And frmChange.isDateChecked Then
                        If frmChange.isDateChecked Then
                            Dim span As TimeSpan = objActivity.EndTime - objActivity.StartTime
                            Dim dtStart As DateTime = frmChange.SelectedStartDate
                            Dim dtEnd As DateTime = frmChange.SelectedStartDate + span
                            If dtEnd < dtStart Then dtEnd = dtStart
                            objActivity.OccurTime = dtStart
                            objActivity.OccurEndTime = dtEnd
                            If objActivity.OccurEndTime < objActivity.OccurTime Then objActivity.OccurEndTime = objActivity.OccurTime
                            If objActivity.EndTime < objActivity.StartTime Then objActivity.EndTime = objActivity.StartTime
                        End If
                    End If
                    If frmChange.isTypeChecked Then
                        Console.WriteLine(objActivityType.ToString)
                        Console.WriteLine(objActivity.Type.ToString)
                        objActivity.Type = objActivityType
                    End If
                    If frmChange.isPriorityChecked Then
                        Console.WriteLine(objPriority.ToString)
                        Console.WriteLine(objActivity.Priority.ToString)
                        objActivity.Priority = objPriority
                    End If
                    If frmChange.isRegardingChecked Then objActivity.Regarding = frmChange.SelectedRegarding
                    If frmChange.isLocationChecked Then objActivity.Location = frmChange.SelectedLocation
                    If frmChange.isAlarmChecked Then
                        objActivity.LeadMinutes = frmChange.SelectedAlarm
                        ' A negative lead time turns the alarm off and zero or more turns it on.
                        ' For example, LeadMinutes of -1 gives IsAlarmed False, and 15 gives True.
                        objActivity.IsAlarmed = IIf(objActivity.LeadMinutes < 0, False, True)
                    End If

                    ' Each activity is saved separately, so an exception part-way leaves the
                    ' earlier ones already updated.
                    objActivity.Update()

                    RaiseEvent EventAfterChange(objActivity)
                Next
                Return frmChange.DialogResult
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return DialogResult.None
    End Function

#End Region

#Region "RescheduleActivities"
    ''' <summary>
    ''' Asks for a single calendar day and moves every selected grid activity to that day, keeping
    ''' each one's time of day.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Using objCalendar As New frmCalendar

            objCalendar.SetLblText("Reschedule these " & mGrid.SelectedItems.Count().ToString & " activities?")
            objCalendar.SetbtnText("Reschedule")
            If objCalendar.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim objActivity As Act.Framework.Activities.ActivityList
                For Each row As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    ' Each row is reloaded by Guid, and a row whose lookup returns an empty list
                    ' is skipped.
                    objActivity = GetActivityListByGuid(HostFramework, row.GetRow.DataRow.Item("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.FirstInstance)
                    If objActivity.Count = 0 Then
                        Continue For
                    End If
                    ' SelectionStart supplies the day, and the activity's own time-of-day ticks
                    ' are added to it. An 08:15–09:00 activity therefore keeps 08:15–09:00 on the
                    ' picked day.
                    Dim dtStart As DateTime = objCalendar.MonthCalendar1.SelectionStart.AddTicks(objActivity(0).OccurTime.TimeOfDay.Ticks)
                    Dim dtEnd As DateTime = objCalendar.MonthCalendar1.SelectionStart.AddTicks(objActivity(0).OccurEndTime.TimeOfDay.Ticks)
                    If dtEnd < dtStart Then dtEnd = dtStart
                    objActivity(0).OccurTime = dtStart
                    objActivity(0).OccurEndTime = dtEnd
                    If objActivity(0).OccurEndTime < objActivity(0).OccurTime Then objActivity(0).OccurEndTime = objActivity(0).OccurTime
                    ' Keeps the base start/end pair ordered after the occurrence times have
                    ' changed.
                    If objActivity(0).EndTime < objActivity(0).StartTime Then objActivity(0).EndTime = objActivity(0).StartTime
                    objActivity(0).Update()

                    ' Raised once per activity, after its Update call.
                    RaiseEvent EventAfterReschedule(objActivity(0))
                Next
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same day-picking reschedule, applied directly to the given activities without reloading them
    ''' by Guid.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList)
        Try
            Using objCalendar As New frmCalendar

            objCalendar.SetLblText("Reschedule these " & ActivityList.Count().ToString & " activities?")
            objCalendar.SetbtnText("Reschedule")
            If objCalendar.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For Each objActivity As Act.Framework.Activities.Activity In ActivityList
                    ' Only the date part comes from the calendar. Each activity keeps its own
                    ' clock time, so activities at different hours stay at different hours.
                    Dim dtStart As DateTime = objCalendar.MonthCalendar1.SelectionStart.AddTicks(objActivity.OccurTime.TimeOfDay.Ticks)
                    Dim dtEnd As DateTime = objCalendar.MonthCalendar1.SelectionStart.AddTicks(objActivity.OccurEndTime.TimeOfDay.Ticks)
                    If dtEnd < dtStart Then dtEnd = dtStart
                    objActivity.OccurTime = dtStart
                    objActivity.OccurEndTime = dtEnd
                    If objActivity.OccurEndTime < objActivity.OccurTime Then objActivity.OccurEndTime = objActivity.OccurTime
                    If objActivity.EndTime < objActivity.StartTime Then objActivity.EndTime = objActivity.StartTime
                    objActivity.Update()

                    RaiseEvent EventAfterReschedule(objActivity)
                Next
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Shifts every activity by a relative offset rather than to a fixed day, with no dialog
    ''' involved. Negative arguments move activities earlier, and all zeros leaves the times
    ''' unchanged apart from the ordering checks.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal intYear As Int32, ByVal intMonth As Int32, ByVal intDay As Int32, ByVal intHour As Int32, ByVal intMinute As Int32)
        Try

            For Each objActivity As Act.Framework.Activities.Activity In ActivityList
                ' The units are applied in order: years, months, days, hours, then minutes.
                ' AddMonths clamps the day of the month, so the 31st of a month shifted by one
                ' month lands on the 30th when the target month has 30 days.
                Dim dtStart As DateTime = objActivity.OccurTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                Dim dtEnd As DateTime = objActivity.OccurEndTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                ' The start and end are shifted separately, so month clamping can affect them
                ' differently. The end is clamped to the start if it falls before it.
                If dtEnd < dtStart Then dtEnd = dtStart
                objActivity.OccurTime = dtStart
                objActivity.OccurEndTime = dtEnd
                If objActivity.OccurEndTime < objActivity.OccurTime Then objActivity.OccurEndTime = objActivity.OccurTime
                If objActivity.EndTime < objActivity.StartTime Then objActivity.EndTime = objActivity.StartTime
                objActivity.Update()

                RaiseEvent EventAfterReschedule(objActivity)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same relative shift as the overload above, with an option to push anything that lands on a
    ''' weekend onto the following Monday.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal intYear As Int32, ByVal intMonth As Int32, ByVal intDay As Int32, ByVal intHour As Int32, ByVal intMinute As Int32, ByVal SkipWeekend As Boolean)
        Try

            For Each objActivity As Act.Framework.Activities.Activity In ActivityList
                Dim dtStart As DateTime = objActivity.OccurTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                Dim dtEnd As DateTime = objActivity.OccurEndTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                ' Only the shifted start's weekday is tested. The end moves by the same number of
                ' days, so the duration is kept.
                If SkipWeekend Then
                    ' A Saturday start moves 2 days to Monday and a Sunday start moves 1 day to
                    ' Monday. For example, a shift of +1 day from Friday 10:00 gives Saturday
                    ' 10:00, which then becomes Monday 10:00.
                    If dtStart.DayOfWeek = DayOfWeek.Saturday Then
                        dtStart = dtStart.AddDays(2)
                        dtEnd = dtEnd.AddDays(2)
                    ElseIf dtStart.DayOfWeek = DayOfWeek.Sunday Then
                        dtStart = dtStart.AddDays(1)
                        dtEnd = dtEnd.AddDays(1)
                    End If
                End If

                If dtEnd < dtStart Then dtEnd = dtStart
                objActivity.OccurTime = dtStart
                objActivity.OccurEndTime = dtEnd
                If objActivity.OccurEndTime < objActivity.OccurTime Then objActivity.OccurEndTime = objActivity.OccurTime
                If objActivity.EndTime < objActivity.StartTime Then objActivity.EndTime = objActivity.StartTime
                objActivity.Update()

                RaiseEvent EventAfterReschedule(objActivity)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Reassign"

    ''' <summary>
    ''' Lets the user pick one or more users and makes them organizers of the selected grid
    ''' activities. The chosen users are shared out round-robin.
    ''' </summary>
    Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            Using frmUsers As New frmUsers
            ' Nothing is shown when no rows are selected. Exit Sub still disposes the form through
            ' the Using block.
            Select Case mGrid.SelectedItems.Count()
                Case 0
                    Exit Sub
                Case 1
                    frmUsers.Text = "Reassign this 1 record?"
                Case Else
                    frmUsers.Text = "Reassign these " & mGrid.SelectedItems.Count().ToString & " records?"
            End Select

            ' Every user known to the framework is offered in the list.
            For Each objUser As Act.Framework.Users.User In HostFramework.Users.Users
                frmUsers.lstUsers.Items.Add(objUser)
            Next

            If frmUsers.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The array is sized to the selection count, and i fills it in selection order.
                Dim Guids(mGrid.SelectedItems.Count() - 1) As Guid
                Dim i As Integer

                For Each row As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    Dim objRow As Janus.Windows.GridEX.GridEXRow = row.GetRow
                    ' The grid cell value is assigned to a Guid, so the column must hold a Guid.
                    Guids(i) = objRow.DataRow.Item("ACTIVITY ActivityId")
                    i += 1
                Next

                ' All selected activities are loaded in one call from the collected Guids.
                Dim objActivities As Activity() = GetActivitiesByGuids(HostFramework, Guids, False)

                ' index walks through the users chosen in the list and wraps back to 0 after the
                ' last one.
                Dim index As Integer = 0
                'Change the organizer
                For Each objActivity As Activity In objActivities
                    Dim accessorId As New Guid
                    ' Each user's ID serves as the accessor ID, and the calendar-delegate grantor
                    ' for that accessor becomes the organizer.
                    accessorId = frmUsers.lstUsers.SelectedItems(index).ID
                    objActivity.Organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(accessorId)
                    objActivity.Update()

                    index += 1

                    ' This wrap gives round-robin assignment. With two users chosen and five
                    ' activities, the organizers are user 1, user 2, user 1, user 2, user 1.
                    If index > frmUsers.lstUsers.SelectedItems.Count - 1 Then
                        index = 0
                    End If

                    RaiseEvent EventAfterReAssign(objActivity)
                Next
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same round-robin reassignment, applied directly to the given activities without a Guid
    ''' lookup.
    ''' </summary>
    Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList)
        Try

            Using frmUsers As New frmUsers

            ' An empty list returns before the dialog is shown.
            Select Case ActivityList.Count()
                Case 0
                    Exit Sub
                Case 1
                    frmUsers.Text = "Reassign this 1 record?"
                Case Else
                    frmUsers.Text = "Reassign these " & ActivityList.Count().ToString & " records?"
            End Select

            For Each objUser As Act.Framework.Users.User In HostFramework.Users.Users
                frmUsers.lstUsers.Items.Add(objUser)
            Next

            If frmUsers.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The index starts at the first selected user for each call and wraps in the same
                ' way as the grid overload.
                Dim index As Integer = 0
                For Each objActivity As Act.Framework.Activities.Activity In ActivityList
                    'change the organizer
                    Dim accessorId As New Guid
                    accessorId = frmUsers.lstUsers.SelectedItems(index).ID
                    objActivity.Organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(accessorId)
                    objActivity.Update()

                    index += 1

                    If index > frmUsers.lstUsers.SelectedItems.Count - 1 Then
                        index = 0
                    End If

                    RaiseEvent EventAfterReAssign(objActivity)
                Next
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Duplicate "

    ''' <summary>
    ''' Shows the duplicate dialog for one activity. If the user confirms, it creates the copy with
    ''' change notifications suspended and returns it. If the dialog is cancelled, it returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function DuplicateActivity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal SubEntityActivityExtended As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal PreferencesEntity As Preferences_View) As Act.Framework.Activities.Activity
        Try
            Dim objDuplicate As New frmDuplicate(HostApplication, HostFramework, cActivity, EntityManagerExtended, SubEntityActivityExtended, PreferencesEntity)
            If objDuplicate.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The copy is always made from cActivity with SuspendNotification set to True.
                Return DuplicateActivity(HostApplication, HostFramework, cActivity, True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Builds a new activity from SourceActivity's type and start/end times and copies its links,
    ''' text fields, alarm, organizer and resources. It saves the copy, then returns the most
    ''' recently created activity. On any error it logs the exception and returns Nothing instead of
    ''' rethrowing.
    ''' </summary>
    Public Shared Function DuplicateActivity(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SourceActivity As Activity, ByVal SuspendNotification As Boolean) As Act.Framework.Activities.Activity
        Try
            Dim objActivity As Activity = Nothing
            Dim objActivityTemplate As ActivityTemplate = Nothing
            ' CreateActivity returns a template that is not saved until Update is called below.
            objActivityTemplate = HostFramework.Activities.CreateActivity(SourceActivity.Type, SourceActivity.StartTime, SourceActivity.EndTime)
            ' Contacts, companies, groups and opportunities are copied from the source, so the
            ' duplicate is linked to the same records.
            objActivityTemplate.ActivityContacts = SourceActivity.ActivityContacts
            objActivityTemplate.SetCompanies(SourceActivity.GetCompanies())
            objActivityTemplate.SetGroups(SourceActivity.GetGroups())
            objActivityTemplate.SetOpportunities(SourceActivity.GetOpportunities())
            objActivityTemplate.Regarding = SourceActivity.Regarding
            objActivityTemplate.Location = SourceActivity.Location
            ' The priority is matched by case-insensitive name against the priorities returned by
            ' GetActivityPriorities(True). The first match wins, and if no name matches, the
            ' template keeps its default priority.
            For Each objPiorities As Object In HostFramework.Activities.GetActivityPriorities(True)
                If objPiorities.name.ToString.ToUpper = SourceActivity.PriorityName.ToUpper Then
                    objActivityTemplate.Priority = objPiorities
                    Exit For
                End If
            Next
            ' A banner colour equal to the default Color structure is not copied, so the template
            ' keeps its own default.
            If Not SourceActivity.BannerColor = New Color Then objActivityTemplate.BannerColor = SourceActivity.BannerColor
            objActivityTemplate.IsAlarmed = SourceActivity.IsAlarmed
            objActivityTemplate.LeadMinutes = SourceActivity.LeadMinutes
            objActivityTemplate.Details = SourceActivity.Details
            objActivityTemplate.Organizer = SourceActivity.Organizer
            objActivityTemplate.Resources = SourceActivity.Resources
            objActivityTemplate.UseAllDayBanner = SourceActivity.UseAllDayBanner

            ' Notifications are suspended only around this Update call, and resumed immediately
            ' after it.
            If SuspendNotification Then HostFramework.Activities.SuspendNotification()

            objActivityTemplate.Update()

            If SuspendNotification Then HostFramework.Activities.ResumeNotification()
            ' The copy is found afterwards through GetLastActivityCreated rather than taken from
            ' the template.
            objActivity = GetLastActivityCreated(HostFramework)
            Return objActivity
        Catch ex As Exception
            ' Errors here are logged under "NewActivity" and swallowed, so callers get Nothing
            ' instead of an exception.
            LogError.Write(ex, "NewActivity")
        End Try
        Return Nothing
    End Function


#End Region

End Class
