' Builds the list of activity merge fields and carries out bulk edits on activities, taken either
' from the selected rows of a Janus grid or from an activity list. Each change or reschedule
' method shows a modal dialog. Only when the dialog returns OK does it apply the chosen values to
' each activity, call Update on it and raise an after-change or after-reschedule event with that
' activity. The grid versions find each row's activity by the guid in its "ACTIVITY ActivityId"
' column and edit only the first activity returned. A date change keeps each activity's time of
' day, moves it onto the picked date and clamps the end so it is not left before the start.
Imports Act.Framework.Security
Imports Act.Framework.System
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Activity
Imports Gallanex.Common.Data.SqlDataProvider
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Exceptions
Imports Act.Framework.Activities
Imports System.Data.SqlClient
Imports Act.Framework.Resources.en.Metadata
Imports Act.Framework.Objects
Imports Gallanex.Common.Classes.Objects
Imports Act.Common
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data

Partial Public Class Activities

    ''' <summary>
    ''' Builds a new ArrayList on every call, so callers may change the result without affecting
    ''' later calls. Every entry carries the same last argument, "OBJ:Activity", and Nothing as its
    ''' fifth argument, and the order in which entries are added is the order of the returned list.
    ''' The ACTFM argument is not read.
    ''' </summary>
    Public Shared Function GetActivityMergeFields(ByVal ACTFM As ActFramework) As ArrayList
        Try
            Dim mergeFieldList As New ArrayList

            ' The first and third strings match for each entry, and the fourth is the same name
            ' with a "TSK:" prefix, except where noted below.
            mergeFieldList.Add(New ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK:AccessorName", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ActivityContacts", "Activity Contacts", "ActivityContacts", "TSK:ActivityContacts", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("AlarmDue", "Alarm Due", "AlarmDue", "TSK:AlarmDue", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("AssociatedWith", "Associated With", "AssociatedWith", "TSK:AssociatedWith", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ContactCount", "Activity Contacts Count", "ContactCount", "TSK:ContactCount", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Details", "Details", "Details", "TSK:Details", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("EventName", "Event Name", "EventName", "TSK:EventName", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("InvitationStatus", "Invitation Status", "InvitationStatus", "TSK:InvitationStatus", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Location", "Location", "Location", "TSK:Location", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Organizer", "Organizer", "Organizer", "TSK:Organizer", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("PriorityId", "Priority Number", "PriorityId", "TSK:PriorityId", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("PriorityName", "Priority Name", "PriorityName", "TSK:PriorityName", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("RecurCount", "Recurrance Count", "RecurCount", "TSK:RecurCount", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("RecurEndDate", "Recurrance End Date", "RecurEndDate", "TSK:RecurEndDate", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Regarding", "Regarding", "Regarding", "TSK:Regarding", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Resources", "Resources", "Resources", "TSK:Resources", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledBy", "Scheduled By", "ScheduledBy", "TSK:ScheduledBy", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledFor", "Scheduled For", "ScheduledFor", "TSK:ScheduledFor", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledWith", "Scheduled With Contact", "ScheduledWith", "TSK:ScheduledWith", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledWithCompany", "Scheduled With Company", "ScheduledWithCompany", "TSK:ScheduledWithCompany", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledWithEmail", "Scheduled With Email", "ScheduledWithEmail", "TSK:ScheduledWithEmail", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledWithPhone", "Scheduled With Phone", "ScheduledWithPhone", "TSK:ScheduledWithPhone", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("ScheduledWithPhoneExt", "Scheduled With Phone Ext", "ScheduledWithPhoneExt", "TSK:ScheduledWithPhoneExt", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("CreateDate", "Date - Created", "CreateDate", "TSK:CreateDate", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("EditDate", "Date - Edited", "EditDate", "TSK:EditDate", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurEndTime", "Date - End", "OccurEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurTime", "Date - Start", "OccurTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ' The "Long" and "DateTime" variants from here down reuse "TSK:OccurTime" or
            ' "TSK:OccurEndTime" as their fourth argument, so several entries share one source and
            ' differ only in their first three strings.
            mergeFieldList.Add(New ObjectMergeField("OccurTimeLong", "Date - Start (long)", "OccurTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurEndTimeLong", "Date - End (long)", "OccurEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurDateTime", "Date and Time - Start", "OccurDateTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurDateTimeEndTime", "Date and Time - End", "OccurDateTimeEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurDateTimeLong", "Date and Time - Start (long)", "OccurDateTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("OccurDateTimeEndTimeLong", "Date and Time - End (long)", "OccurDateTimeEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("StartTime", "Start Time", "StartTime", "TSK:StartTime", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("TimeAndDurationString", "Time - Date, Time and Duration", "TimeAndDurationString", "TSK:TimeAndDurationString", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("TimeString", "Time - Date and Time", "TimeString", "TSK:TimeString", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("Duration", "Time - Duration", "Duration", "TSK:Duration", Nothing, "OBJ:Activity"))
            mergeFieldList.Add(New ObjectMergeField("DurationValue", "Time - DurationValue", "DurationValue", "TSK:DurationValue", Nothing, "OBJ:Activity"))
            ' This entry's fourth argument is the bare "TypeName", without the "TSK:" prefix the
            ' other entries use.
            mergeFieldList.Add(New ObjectMergeField("TypeName", "Type", "TypeName", "TypeName", Nothing, "OBJ:Activity"))

            Return mergeFieldList
        Catch Ex As Exception
            ' Any exception from building the list is passed on to the caller, and no partial list
            ' is returned.
            Throw Ex
        End Try
    End Function
#Region "Legacy Code"
    ''' <summary>
    ''' Lets the user change priority, type, regarding, date or location for every selected grid row
    ''' in one dialog. If the dialog is not confirmed, no Return runs, so the function yields the
    ''' default DialogResult value, and nothing is changed or raised.
    ''' </summary>
    Public Shared Function ChangeActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal sType As String) As DialogResult
        Try
            Using frmChange As New frmActivityChange(Nothing, HostFramework)
            ' The title counts all selected grid items, including rows that are later skipped
            ' because their lookup fails or finds nothing.
            frmChange.SetPanelTitle("Change these " & mGrid.SelectedItems.Count.ToString & " activities?")

            ' sType only preselects one checkbox. The match is exact and case-sensitive, so any
            ' other value leaves every box unchecked and the user chooses in the dialog.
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

            If frmChange.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim ActivityList As Act.Framework.Activities.ActivityList = Nothing
                ' The new type and priority are read once, before the loop, so every activity gets
                ' the same value.
                Dim newActivityType As Act.Framework.Activities.ActivityType = frmChange.SelectedType
                Dim newActivityPriority As Act.Framework.Activities.ActivityPriority = frmChange.SelectedPriority

                For Each gCurRow As GridEXSelectedItem In mGrid.SelectedItems
                    Try
                        ' Passes the first-instance restriction as enum value 1. If reading the
                        ' row's guid or the lookup throws, the error is logged and only that row
                        ' is skipped, so the other rows still get changed.
                        ActivityList = GetActivityListByGuid(HostFramework, CType(gCurRow.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid), CType(1, Act.Framework.Activities.FirstInstanceRestriction))
                    Catch Ex As Exception
                        LogError.Write(Ex, "ChangeActivities:cActivityList")
                        Continue For
                    End Try

                    ' An empty result skips the row. When the lookup returns more than one
                    ' activity, only index 0 is edited and saved.
                    If ActivityList.Count = 0 Then Continue For

                    If frmChange.isDateChecked Then
                        ' The picked value plus the activity's time-of-day ticks gives the new
                        ' start and end. For example, if the picked value is midnight of day D, an
                        ' activity at 09:30 to 10:15 becomes D 09:30 to D 10:15.
                        Dim date1 As DateTime = frmChange.calDate.Value.AddTicks(ActivityList(0).OccurTime.TimeOfDay.Ticks)
                        Dim date2 As DateTime = frmChange.calDate.Value.AddTicks(ActivityList(0).OccurEndTime.TimeOfDay.Ticks)
                        ' An activity that crosses midnight, for example from 22:00 to 01:00,
                        ' would get an end earlier than its start on the new day, so the end is
                        ' set equal to the start and the activity becomes zero length.
                        If date2 < date1 Then date2 = date1
                        ActivityList(0).OccurTime = date1
                        ActivityList(0).OccurEndTime = date2
                        ' The order is checked again after the setters run, and then EndTime is
                        ' likewise kept no earlier than StartTime.
                        If ActivityList(0).OccurEndTime < ActivityList(0).OccurTime Then ActivityList(0).OccurEndTime = ActivityList(0).OccurTime
                        If ActivityList(0).EndTime < ActivityList(0).StartTime Then ActivityList(0).EndTime = ActivityList(0).StartTime
                    End If

                    If frmChange.isTypeChecked Then
                        ' Writes the new value and then the old value to standard output. This
                        ' output has no effect on what is saved.
                        Console.WriteLine(newActivityType.ToString)
                        Console.WriteLine(ActivityList(0).Type.ToString())
                        ActivityList(0).Type = newActivityType
                    End If

                    If frmChange.isPriorityChecked Then
                        Console.WriteLine(newActivityPriority.ToString)
                        Console.WriteLine(ActivityList(0).Priority.ToString())
                        ActivityList(0).Priority = newActivityPriority
                    End If

                    If frmChange.isRegardingChecked Then
                        ActivityList(0).Regarding = frmChange.SelectedRegarding
                    End If

                    If frmChange.isLocationChecked Then
                        ActivityList(0).Location = frmChange.SelectedLocation
                    End If
                    ' Each activity is saved on its own. If Update throws partway through, the
                    ' activities already updated stay saved, and the exception goes to the outer
                    ' handler and then to the caller.
                    ActivityList(0).Update()
                    ' Handlers receive each activity one at a time, only after it has been saved.
                    RaiseEvent EventAfterChange(ActivityList(0))
                Next
                ' Only reached after an OK dialog, so the result here is always OK.
                Return frmChange.DialogResult
            End If
            End Using
        Catch ex As Exception
            ' Errors from the dialog or from saving propagate to the caller. Only the per-row
            ' lookup inside the loop is caught.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same dialog and field rules as the grid overload, but it edits every activity in the given
    ''' list directly, with no lookup. There is no per-item handler, so an exception on one activity
    ''' stops the loop and leaves the later ones unchanged. As before, a cancelled dialog yields the
    ''' default DialogResult value.
    ''' </summary>
    Public Shared Function ChangeActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal sType As String) As DialogResult
        Try
            Using frmChange As New frmActivityChange(Nothing, HostFramework)
            ' The title uses the list count, so an empty list shows 0 and the loop makes no
            ' changes.
            frmChange.SetPanelTitle("Change these " & ActivityList.Count.ToString & " activities?")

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

            If frmChange.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim newActivityType As Act.Framework.Activities.ActivityType = frmChange.SelectedType
                Dim newActivityPriority As Act.Framework.Activities.ActivityPriority = frmChange.SelectedPriority

                For Each ActivityObj As Act.Framework.Activities.Activity In ActivityList
                    If frmChange.isDateChecked Then
                        ' Same time-of-day shift as the grid overload. An activity that crosses
                        ' midnight is clamped to zero length on the picked day.
                        Dim startDate As DateTime = frmChange.calDate.Value.AddTicks(ActivityObj.OccurTime.TimeOfDay.Ticks)
                        Dim endDate As DateTime = frmChange.calDate.Value.AddTicks(ActivityObj.OccurEndTime.TimeOfDay.Ticks)
                        If endDate < startDate Then endDate = startDate
                        ActivityObj.OccurTime = startDate
                        ActivityObj.OccurEndTime = endDate
                        If ActivityObj.OccurEndTime < ActivityObj.OccurTime Then ActivityObj.OccurEndTime = ActivityObj.OccurTime
                        If ActivityObj.EndTime < ActivityObj.StartTime Then ActivityObj.EndTime = ActivityObj.StartTime
                    End If

                    If frmChange.isTypeChecked Then
                        Console.WriteLine(newActivityType.ToString)
                        Console.WriteLine(ActivityObj.Type.ToString())
                        ActivityObj.Type = newActivityType
                    End If

                    If frmChange.isPriorityChecked Then
                        Console.WriteLine(newActivityPriority.ToString)
                        Console.WriteLine(ActivityObj.Priority.ToString())
                        ActivityObj.Priority = newActivityPriority
                    End If

                    If frmChange.isRegardingChecked Then
                        ActivityObj.Regarding = frmChange.SelectedRegarding
                    End If

                    If frmChange.isLocationChecked Then
                        ActivityObj.Location = frmChange.SelectedLocation
                    End If
                    ' Saves and raises the event for every activity in the list, whether or not
                    ' any checkbox was ticked.
                    ActivityObj.Update()
                    RaiseEvent EventAfterChange(ActivityObj)
                Next
                Return frmChange.DialogResult
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Moves each selected grid row's activity to the date picked in the calendar dialog, keeping
    ''' its start and end times of day. Only the first activity found for each row's guid is moved.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Using frmBG As New frmCalendar
            Dim ActivityList As Act.Framework.Activities.ActivityList
            ' The label and button text are set before ShowDialog so the dialog shows the count
            ' and the action.
            frmBG.SetLblText("Reschedule these " & mGrid.SelectedItems.Count.ToString & " activities?")
            frmBG.SetbtnText("Reschedule")

            If frmBG.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each gCurRow As GridEXSelectedItem In mGrid.SelectedItems
                    ' Unlike ChangeActivities, this lookup has no per-row handler, so a row with a
                    ' missing or invalid guid ends the whole loop through the outer catch, and
                    ' rows already processed stay saved.
                    ActivityList = GetActivityListByGuid(HostFramework, CType(gCurRow.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid), CType(1, Act.Framework.Activities.FirstInstanceRestriction))

                    If ActivityList.Count = 0 Then Continue For
                    ' Uses the calendar's SelectionStart, the first day of the selected range, so
                    ' selecting a range still moves every activity onto that one day.
                    Dim date1 As DateTime = frmBG.MonthCalendar1.SelectionStart.AddTicks(ActivityList(0).OccurTime.TimeOfDay.Ticks)
                    Dim date2 As DateTime = frmBG.MonthCalendar1.SelectionStart.AddTicks(ActivityList(0).OccurEndTime.TimeOfDay.Ticks)
                    ' Clamps an end that would fall before the start, for example from a 23:00 to
                    ' 00:30 activity, so the end equals the start.
                    If date2 < date1 Then date2 = date1
                    ActivityList(0).OccurTime = date1
                    ActivityList(0).OccurEndTime = date2
                    ' After assignment the occurrence times and then StartTime and EndTime are
                    ' checked again, so the saved end is not earlier than its start.
                    If ActivityList(0).OccurEndTime < ActivityList(0).OccurTime Then ActivityList(0).OccurEndTime = ActivityList(0).OccurTime
                    If ActivityList(0).EndTime < ActivityList(0).StartTime Then ActivityList(0).EndTime = ActivityList(0).StartTime
                    ActivityList(0).Update()
                    ' Handlers are notified once for each activity, after that activity has been
                    ' saved.
                    RaiseEvent EventAfterReschedule(ActivityList(0))
                Next
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' List version of rescheduling: every activity in the list is shifted onto the selected day,
    ''' saved and announced in list order. If the dialog is cancelled, nothing is touched.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList)
        Try
            Using frmBG As New frmCalendar
            frmBG.SetLblText("Reschedule these " & ActivityList.Count.ToString & " activities?")
            frmBG.SetbtnText("Reschedule")

            If frmBG.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each o As Act.Framework.Activities.Activity In ActivityList
                    ' Only the calendar date changes. Each activity's own start and end times of
                    ' day are added to it, so activities keep their spacing within the day.
                    Dim date1 As DateTime = frmBG.MonthCalendar1.SelectionStart.AddTicks(o.OccurTime.TimeOfDay.Ticks)
                    Dim date2 As DateTime = frmBG.MonthCalendar1.SelectionStart.AddTicks(o.OccurEndTime.TimeOfDay.Ticks)
                    If date2 < date1 Then date2 = date1
                    o.OccurTime = date1
                    o.OccurEndTime = date2
                    If o.OccurEndTime < o.OccurTime Then o.OccurEndTime = o.OccurTime
                    If o.EndTime < o.StartTime Then o.EndTime = o.StartTime
                    ' An exception from Update stops the loop, and activities earlier in the list
                    ' remain saved with their new dates.
                    o.Update()
                    RaiseEvent EventAfterReschedule(o)
                Next
            End If
            End Using
        Catch ex As Exception
            ' Errors are rethrown to the caller after the using block has closed the dialog.
            Throw ex
        End Try
    End Sub

#End Region

End Class
