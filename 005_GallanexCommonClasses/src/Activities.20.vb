' Bulk edits for Act activities: changing fields, rescheduling, reassigning the organizer,
' duplicating an activity, and syncing a rules file of activity types. Most bulk methods come in
' two forms. One reads the "ACTIVITY ActivityId" Guid from each selected grid row and looks the
' activity up. The other works on an ActivityList passed in directly. Each bulk method shows a
' modal dialog, and only on OK does it edit each activity, save it with Update and then raise the
' matching After event. When moving an activity to a new day, the code keeps the occurrence's time
' of day and clamps any end that falls before its start.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI.ToolBars
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine

Imports DevExpress.XtraEditors

Imports System.DateTime
Imports System.IO
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Users
Imports Act.Framework.Files
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Regardings
Imports Act.Shared.Collections
Imports Gallanex.Common.Data
Imports DevExpress.XtraSpellChecker
Imports System.Data.SqlClient
Imports Act.Framework.Opportunities

Partial Public Class Activities

#Region " Change Activities "

#Region " Change Grid Items "
        ''' <summary>
        '''     Change selected Items
        ''' </summary>
        ''' <param name="HostFramework">The Act Framework Object.</param>
        ''' <param name="mGrid">The Grid.</param>
        ''' <param name="sType">(DATE, PRIORITY, TYPE, LOCATION, REGARDING)</param>
        Public Shared Function ChangeActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal sType As String) As System.Windows.Forms.DialogResult
            ' The outer Catch only rethrows, so any failure not caught per row reaches the caller.
            ' Activities saved before that failure stay saved.
            Try
                ' The dialog is created with no activity and disposed by Using on every exit,
                ' including the early Return of its result.
                Using Dialog As New frmActivityChange(Nothing, HostFramework)


                Dialog.SetPanelTitle("Change these " & mGrid.SelectedItems.Count.ToString() & " activities?")

                ' sType only pre-ticks one checkbox. A value matching none of the five cases
                ' leaves the boxes as the dialog sets them, and the user can still tick others.
                Select Case sType
                    Case "PRIORITY"
                        Dialog.chkPriority.Checked = True
                    Case "TYPE"
                        Dialog.chkType.Checked = True
                    Case "REGARDING"
                        Dialog.chkRegarding.Checked = True
                    Case "DATE"
                        Dialog.chkDate.Checked = True
                    Case "LOCATION"
                        Dialog.chkLocation.Checked = True
                End Select

                ' Any result other than OK skips the loop and falls through to return None, not
                ' the dialog's own result. Type and priority are read once so every activity gets
                ' the same values.
                If Dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim oACT As Act.Framework.Activities.ActivityList = Nothing


                    Dim iType As ActivityType = Dialog.SelectedType
                    Dim iPriority As Act.Framework.Activities.ActivityPriority = Dialog.SelectedPriority


                    For Each GridItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                        Try
                            ' The cell must hold a Guid. A failed cast or lookup is logged and the
                            ' row is skipped, so one bad row does not stop the batch.
                            oACT = Activities.GetActivityListByGuid(HostFramework, CType(GridItem.GetRow().DataRow.Item("ACTIVITY ActivityId"), Guid), Act.Framework.Activities.FirstInstanceRestriction.All)
                        Catch ex As Exception
                            LogError.Write(ex, "ChangeActivities:cActivityList")
                            oACT = Nothing
                        End Try


                        ' Only the first element of the returned list is edited and saved.
                        If oACT Is Nothing OrElse oACT.Count = 0 Then Continue For


                        ' These starting values matter only in the date branch, which always
                        ' overwrites them.
                        Dim LogTypeTo = New Date()
                        Dim LogTypeToEnd = New Date()


                        If Dialog.isDateChecked = True Then
                            ' Takes the dialog's date and adds the activity's old time of day as
                            ' ticks. Example: 14:30–15:15 moved to day D at midnight becomes D
                            ' 14:30 to D 15:15.
                            LogTypeTo = Dialog.calDate.Value.AddTicks(oACT(0).OccurTime.TimeOfDay.Ticks)
                            LogTypeToEnd = Dialog.calDate.Value.AddTicks(oACT(0).OccurEndTime.TimeOfDay.Ticks)

                            ' An occurrence running past midnight, such as 23:00 to 01:00, gives
                            ' an end time of day before the start. The end is clamped to the
                            ' start, making it zero length.
                            If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo


                            oACT(0).OccurTime = LogTypeTo
                            oACT(0).OccurEndTime = LogTypeToEnd


                            ' StartTime/EndTime are kept in order separately from
                            ' OccurTime/OccurEndTime, so both pairs are checked after the
                            ' assignment.
                            If oACT(0).OccurEndTime < oACT(0).OccurTime Then oACT(0).OccurEndTime = oACT(0).OccurTime
                            If oACT(0).EndTime < oACT(0).StartTime Then oACT(0).EndTime = oACT(0).StartTime
                        End If

                        ' Writes the new value and then the old one to standard output before
                        ' assigning.
                        If Dialog.isTypeChecked = True Then
                            Console.WriteLine(iType.ToString)
                            Console.WriteLine(oACT(0).Type.ToString)
                            oACT(0).Type = iType
                        End If


                        If Dialog.isPriorityChecked = True Then
                            Console.WriteLine(iPriority.ToString)
                            Console.WriteLine(oACT(0).Priority.ToString)
                            oACT(0).Priority = iPriority
                        End If


                        ' Regarding and Location are copied from the dialog as they are, so an
                        ' empty entry replaces the old text.
                        If Dialog.isRegardingChecked = True Then oACT(0).Regarding = Dialog.SelectedRegarding
                        If Dialog.isLocationChecked = True Then oACT(0).Location = Dialog.SelectedLocation

                        ' Each activity is saved on its own. A later failure does not undo the
                        ' earlier saves.
                        oACT(0).Update()

                        ' The event fires once per saved activity, after Update, with the edited
                        ' instance.
                        RaiseEvent EventAfterChange(oACT(0))
                    Next
                    ' OK is returned only after every row has been processed.
                    Return Dialog.DialogResult
                End If
                End Using


            Catch ex As Exception
                Throw ex
            End Try
            Return System.Windows.Forms.DialogResult.None
        End Function
#End Region

#Region " Change ActList "
        ''' <summary>
        ''' Same dialog flow as the grid overload, but the Activity objects in the list are edited
        ''' in place with no lookup. The list must not be Nothing, because its Count is read first.
        ''' </summary>
        Public Shared Function ChangeActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal sType As String) As System.Windows.Forms.DialogResult
            Try
                Using Dialog As New frmActivityChange(Nothing, HostFramework)
                Dialog.SetPanelTitle("Change these " & ActivityList.Count.ToString() & " activities?")

                Select Case sType
                    Case "PRIORITY"
                        Dialog.chkPriority.Checked = True
                    Case "TYPE"
                        Dialog.chkType.Checked = True
                    Case "REGARDING"
                        Dialog.chkRegarding.Checked = True
                    Case "DATE"
                        Dialog.chkDate.Checked = True
                    Case "LOCATION"
                        Dialog.chkLocation.Checked = True
                End Select

                If Dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    Dim iType As ActivityType = Dialog.SelectedType
                    Dim iPriority As Act.Framework.Activities.ActivityPriority = Dialog.SelectedPriority


                    ' No per-item Try: one failing Update stops the remaining activities and is
                    ' rethrown.
                    For Each oACT As Act.Framework.Activities.Activity In ActivityList
                        Dim LogTypeTo = New Date()
                        Dim LogTypeToEnd = New Date()


                        If Dialog.isDateChecked = True Then
                            ' Same day-plus-time-of-day arithmetic as the grid overload. The
                            ' activity keeps its clock times and takes the dialog's date.
                            LogTypeTo = Dialog.calDate.Value.AddTicks(oACT.OccurTime.TimeOfDay.Ticks)
                            LogTypeToEnd = Dialog.calDate.Value.AddTicks(oACT.OccurEndTime.TimeOfDay.Ticks)

                            If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo

                            oACT.OccurTime = LogTypeTo
                            oACT.OccurEndTime = LogTypeToEnd


                            If oACT.OccurEndTime < oACT.OccurTime Then oACT.OccurEndTime = oACT.OccurTime
                            If oACT.EndTime < oACT.StartTime Then oACT.EndTime = oACT.StartTime
                        End If

                        If Dialog.isTypeChecked = True Then
                            Console.WriteLine(iType.ToString)
                            Console.WriteLine(oACT.Type.ToString)
                            oACT.Type = iType
                        End If

                        If Dialog.isPriorityChecked = True Then
                            Console.WriteLine(iPriority.ToString)
                            Console.WriteLine(oACT.Priority.ToString)
                            oACT.Priority = iPriority
                        End If

                        If Dialog.isRegardingChecked = True Then oACT.Regarding = Dialog.SelectedRegarding
                        If Dialog.isLocationChecked = True Then oACT.Location = Dialog.SelectedLocation

                        ' Saved before the event is raised, so handlers see the stored values.
                        oACT.Update()

                        RaiseEvent EventAfterChange(oACT)
                    Next
                    Return Dialog.DialogResult
                End If
                End Using

            Catch ex As Exception
                Throw ex
            End Try
            Return System.Windows.Forms.DialogResult.None
        End Function
#End Region

#End Region

#Region " RESCHEDULE ACTIVITIES "

#Region " Reschedule GridItems "
        ''' <summary>
        ''' Moves each selected row's activity to the day picked in the calendar dialog, keeping its
        ''' clock times. Nothing else changes.
        ''' </summary>
        Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                        ByVal mGrid As Janus.Windows.GridEX.GridEX)
            Try
                Using dialogReschedule As New frmCalendar
                dialogReschedule.SetLblText("Reschedule these " & mGrid.SelectedItems.Count.ToString() & " activities?")
                dialogReschedule.SetbtnText("Reschedule")

                ' Cancelling changes nothing and raises no events.
                If dialogReschedule.ShowDialog() = Windows.Forms.DialogResult.OK Then


                    For Each GridItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems

                        ' Unlike ChangeActivities, the lookup is not guarded, so a bad Guid cell
                        ' or a failed lookup aborts the rest of the batch.
                        Dim mActivitylist As ActivityList = _
                            GetActivityListByGuid(HostFramework, CType(GridItem.GetRow().DataRow.Item("ACTIVITY ActivityId"), Guid), Act.Framework.Activities.FirstInstanceRestriction.All)


                        ' Rows whose activity is no longer found are skipped.
                        If mActivitylist.Count = 0 Then Continue For


                        ' The selected day plus the old time of day in ticks. Example: 09:00–10:30
                        ' moved to day D gives D 09:00 to D 10:30.
                        Dim LogTypeTo = dialogReschedule.MonthCalendar1.SelectionStart.AddTicks(mActivitylist(0).OccurTime.TimeOfDay.Ticks)
                        Dim LogTypeToEnd = dialogReschedule.MonthCalendar1.SelectionStart.AddTicks(mActivitylist(0).OccurEndTime.TimeOfDay.Ticks)

                        ' Occurrences that crossed midnight collapse to zero length here, as in
                        ' ChangeActivities.
                        If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo

                        mActivitylist(0).OccurTime = LogTypeTo
                        mActivitylist(0).OccurEndTime = LogTypeToEnd


                        ' Both time pairs are clamped before saving so neither ends before it
                        ' starts.
                        If mActivitylist(0).OccurEndTime < mActivitylist(0).OccurTime Then mActivitylist(0).OccurEndTime = mActivitylist(0).OccurTime
                        If mActivitylist(0).EndTime < mActivitylist(0).StartTime Then mActivitylist(0).EndTime = mActivitylist(0).StartTime


                        mActivitylist(0).Update()

                        ' EventAfterReschedule gets the first instance, the one that was saved.
                        RaiseEvent EventAfterReschedule(mActivitylist(0))
                    Next

                End If
                End Using


            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " Reschedual Activitylist "
        ''' <summary>
        ''' List form of the calendar reschedule. Every activity in the list is moved to the same
        ''' chosen day, keeping its own times of day.
        ''' </summary>
        Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                        ByVal ActivityList As Act.Framework.Activities.ActivityList)
            Try
                Using dialogReschedule As New frmCalendar
                dialogReschedule.SetLblText("Reschedule these " & ActivityList.Count.ToString() & " activities?")
                dialogReschedule.SetbtnText("Reschedule")

                If dialogReschedule.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    For Each mActivity As Act.Framework.Activities.Activity In ActivityList

                        ' The time of day comes from each activity's own OccurTime, so activities
                        ' at different hours keep their distinct hours.
                        Dim LogTypeTo = dialogReschedule.MonthCalendar1.SelectionStart.AddTicks(mActivity.OccurTime.TimeOfDay.Ticks)
                        Dim LogTypeToEnd = dialogReschedule.MonthCalendar1.SelectionStart.AddTicks(mActivity.OccurEndTime.TimeOfDay.Ticks)

                        If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo

                        mActivity.OccurTime = LogTypeTo
                        mActivity.OccurEndTime = LogTypeToEnd


                        If mActivity.OccurEndTime < mActivity.OccurTime Then mActivity.OccurEndTime = mActivity.OccurTime
                        If mActivity.EndTime < mActivity.StartTime Then mActivity.EndTime = mActivity.StartTime

                        mActivity.Update()

                        ' Raised after each Update, once per activity in list order.
                        RaiseEvent EventAfterReschedule(mActivity)

                    Next
                End If
                End Using

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " Reschedule Using Intervals "
        ''' <summary>
        ''' Shifts every activity by a fixed offset without any dialog. Negative values move it
        ''' earlier, and zeros leave times as they are but still save and raise events.
        ''' </summary>
        Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal ActivityList As Act.Framework.Activities.ActivityList, _
                                      ByVal intYear As Integer, _
                                      ByVal intMonth As Integer, _
                                      ByVal intDay As Integer, _
                                      ByVal intHour As Integer, _
                                      ByVal intMinute As Integer)

            Try

                For Each mActivity As Act.Framework.Activities.Activity In ActivityList
                    ' Offsets are applied in order years, months, days, hours, minutes. AddMonths
                    ' clamps the day, so the 31st plus one month lands on the last day of a 30-day
                    ' month. The start and end are shifted separately.
                    Dim LogTypeTo = mActivity.OccurTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                    Dim LogTypeToEnd = mActivity.OccurEndTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                    ' If clamping the day pulls the end before the start, the end is set to the
                    ' start.
                    If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo

                    mActivity.OccurTime = LogTypeTo
                    mActivity.OccurEndTime = LogTypeToEnd

                    If mActivity.OccurEndTime < mActivity.OccurTime Then mActivity.OccurEndTime = mActivity.OccurTime
                    If mActivity.EndTime < mActivity.StartTime Then mActivity.EndTime = mActivity.StartTime

                    ' Each activity is saved on its own. A failure stops the loop and is rethrown,
                    ' and earlier shifts stay saved.
                    mActivity.Update()

                    RaiseEvent EventAfterReschedule(mActivity)

                Next


            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Same offset shift, with an option to push starts that land on a weekend to the following
        ''' Monday.
        ''' </summary>
        Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal ActivityList As Act.Framework.Activities.ActivityList, _
                                      ByVal intYear As Integer, _
                                      ByVal intMonth As Integer, _
                                      ByVal intDay As Integer, _
                                      ByVal intHour As Integer, _
                                      ByVal intMinute As Integer, _
                                      ByVal SkipWeekend As Boolean)

            Try

                For Each mActivity As Act.Framework.Activities.Activity In ActivityList
                    Dim LogTypeTo = mActivity.OccurTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)
                    Dim LogTypeToEnd = mActivity.OccurEndTime.AddYears(intYear).AddMonths(intMonth).AddDays(intDay).AddHours(intHour).AddMinutes(intMinute)

                    ' Only the shifted start is tested. The end moves by the same number of days,
                    ' so duration is kept, but an end landing on a weekend is not checked.
                    If SkipWeekend Then
                        If LogTypeTo.DayOfWeek = DayOfWeek.Saturday Then
                            ' Saturday plus two days gives Monday, and Sunday plus one day also
                            ' gives Monday.
                            LogTypeTo = LogTypeTo.AddDays(2)
                            LogTypeToEnd = LogTypeToEnd.AddDays(2)
                        ElseIf LogTypeTo.DayOfWeek = DayOfWeek.Sunday Then
                            LogTypeTo = LogTypeTo.AddDays(1)
                            LogTypeToEnd = LogTypeToEnd.AddDays(1)
                        End If
                    End If


                    ' The weekend adjustment keeps start and end in step, so this mainly catches
                    ' ends pulled earlier by AddMonths clamping.
                    If LogTypeToEnd < LogTypeTo Then LogTypeToEnd = LogTypeTo

                    mActivity.OccurTime = LogTypeTo
                    mActivity.OccurEndTime = LogTypeToEnd

                    If mActivity.OccurEndTime < mActivity.OccurTime Then mActivity.OccurEndTime = mActivity.OccurTime
                    If mActivity.EndTime < mActivity.StartTime Then mActivity.EndTime = mActivity.StartTime

                    mActivity.Update()


                    RaiseEvent EventAfterReschedule(mActivity)

                Next

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#End Region

#Region " Reassign Activity "


#Region " REASSIGN GRID ITEMS "
        ''' <summary>
        '''     Reassign selected Items
        ''' </summary>
        ''' <param name="HostFramework">The Act Framework Object.</param>
        ''' <param name="mGrid">The Grid.</param>
        Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
            ' With nothing selected, the method returns before any dialog is shown.
            Try
                Using Dialog As New frmUsers
                Select Case mGrid.SelectedItems.Count
                    Case 0 : Exit Sub
                    Case 1 : Dialog.Text = "Reassign this 1 record?"
                    Case Else : Dialog.Text = "Reassign these " & mGrid.SelectedItems.Count.ToString() & " records?"
                End Select


                ' Every user from HostFramework.Users.Users is listed, and the users picked in
                ' lstUsers decide the new organizers.
                For Each mUser As Act.Framework.Users.User In HostFramework.Users.Users
                    Dialog.lstUsers.Items.Add(mUser)
                Next

                If Dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                    'Collect guids
                    Dim myGuidcount As Integer
                    ' The array size matches the selection count, and the counter starts at zero
                    ' as an Integer default. Each selected row fills one slot in grid order.
                    Dim RecordsToProcess(mGrid.SelectedItems.Count - 1) As Guid
                    For Each GridItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                        Dim myrow As Janus.Windows.GridEX.GridEXRow = GridItem.GetRow()
                        RecordsToProcess(myGuidcount) = CType(myrow.DataRow.Item("ACTIVITY ActivityId"), Guid)
                        myGuidcount += 1
                    Next

                    'Convert
                    Dim aActivities() As Act.Framework.Activities.Activity = Activities.GetActivitiesByGuids(HostFramework, RecordsToProcess, False)

                    ' Index into the selected users, giving round-robin assignment. With users A,
                    ' B, C picked and five activities, the organizers become A, B, C, A, B.
                    Dim selecteduserCount = 0

                    For Each pActivity As Act.Framework.Activities.Activity In aActivities
                        Dim selecteduserid As New Guid

                        ' The selected user's ID is cast to Guid and used as the accessor id to
                        ' find the calendar delegate grantor that becomes the organizer.
                        selecteduserid = CType(Dialog.lstUsers.SelectedItems(selecteduserCount).ID, Guid)

                        Dim mCDG As CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(selecteduserid)
                        pActivity.Organizer = mCDG

                        ' Each activity is saved before the index moves on and before its event
                        ' fires.
                        pActivity.Update()
                        selecteduserCount = selecteduserCount + 1

                        ' Once the index passes the last selected user, it wraps back to zero.
                        If selecteduserCount > Dialog.lstUsers.SelectedItems.Count - 1 Then selecteduserCount = 0

                        RaiseEvent EventAfterReAssign(pActivity)
                    Next
                End If
                End Using

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " REASSIGN ACTVITY LIST "
        ''' <summary>
        '''     Reassign selected Items
        ''' </summary>
        ''' <param name="HostFramework">The Act Framework Object.</param>
        ''' <param name="ActivityList">ActivtyList object.</param>
        Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList)
            ' List form of the reassign. Activities are taken in list order and given the selected
            ' users round-robin.
            Try


                Using Dialog As New frmUsers
                Select Case ActivityList.Count
                    ' An empty list returns before the dialog is built into view or any users are
                    ' loaded.
                    Case 0 : Exit Sub
                    Case 1 : Dialog.Text = "Reassign this 1 record?"
                    Case Else : Dialog.Text = "Reassign these " & ActivityList.Count.ToString() & " records?"
                End Select

                For Each mUser As Act.Framework.Users.User In HostFramework.Users.Users
                    Dialog.lstUsers.Items.Add(mUser)
                Next

                If Dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    Dim selecteduserCount = 0

                    ' The Activity objects in the list are changed in place and saved one by one.
                    For Each pActivity As Act.Framework.Activities.Activity In ActivityList
                        Dim selecteduserid As New Guid

                        selecteduserid = CType(Dialog.lstUsers.SelectedItems(selecteduserCount).ID, Guid)

                        Dim mCDG As CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(selecteduserid)
                        pActivity.Organizer = mCDG

                        pActivity.Update()
                        selecteduserCount = selecteduserCount + 1

                        ' The wrap happens after the increment, so with two users the index goes
                        ' 0, 1, 0, 1.
                        If selecteduserCount > Dialog.lstUsers.SelectedItems.Count - 1 Then selecteduserCount = 0

                        RaiseEvent EventAfterReAssign(pActivity)
                    Next
                End If
                End Using


            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#End Region

#Region " DUPLICATE ACTIVITY "

        ''' <summary>
        ''' Shows the duplicate dialog. On OK, the copy itself is made by the four-argument overload
        ''' with notifications suspended. Returns Nothing when the dialog is not confirmed.
        ''' </summary>
        Public Shared Function DuplicateActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal SubEntityActivityExtended As CustomSubEntityGallanex, ByVal PreferencesEntity As Preferences_View) As Act.Framework.Activities.Activity
            Try

                Dim Dialog As New frmDuplicate(HostApplication, HostFramework, Activity, EntityManagerExtended, SubEntityActivityExtended, PreferencesEntity)
                If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim userCalendarDelegate As CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(HostFramework.Contacts.GetMyRecord, Act.Framework.MutableEntities.MutableEntity).ID)

                    Dim newActivity As Act.Framework.Activities.Activity = Nothing

                    ' Only HostApplication, HostFramework and the source Activity reach the copy.
                    ' The entity managers and preferences go only to the dialog.
                    newActivity = DuplicateActivity(HostApplication, HostFramework, Activity, True)
                    Return newActivity

                End If

            Catch ex As Exception
                Throw ex
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a new activity template from the source's type, times, links and fields, saves
        ''' it, and then reloads it by its new id. Errors are logged and Nothing is returned rather
        ''' than rethrown.
        ''' </summary>
        Public Shared Function DuplicateActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SourceActivity As Activity, ByVal SuspendNotification As Boolean) As Activity
            Try
                Dim newActivity As Activity = Nothing
                Dim newSrcActivity As ActivityTemplate = Nothing

                ' The type, StartTime and EndTime are fixed at creation, and everything else is
                ' copied afterwards.
                newSrcActivity = HostFramework.Activities.CreateActivity(SourceActivity.Type, SourceActivity.StartTime, SourceActivity.EndTime)
                ' Contacts, companies, groups and opportunities are all carried over, so the copy
                ' is linked to the same records.
                newSrcActivity.ActivityContacts = SourceActivity.ActivityContacts
                newSrcActivity.SetCompanies(SourceActivity.GetCompanies)
                newSrcActivity.SetGroups(SourceActivity.GetGroups)
                newSrcActivity.SetOpportunities(SourceActivity.GetOpportunities)

                newSrcActivity.Regarding = SourceActivity.Regarding
                newSrcActivity.Location = SourceActivity.Location

                ' The priority is matched by name, ignoring case, among the priorities
                ' GetActivityPriorities(True) returns. If no name matches, the template keeps the
                ' priority it was created with.
                Dim ActPriorities() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
                For Each SinglePriority As Object In ActPriorities
                    ' SinglePriority is declared As Object, so .name is resolved by late binding
                    ' at run time.
                    If SinglePriority.name.ToString.ToUpper = SourceActivity.PriorityName.ToUpper Then
                        newSrcActivity.Priority = SinglePriority
                        Exit For
                    End If
                Next

                ' BannerColor is copied only when it is not Nothing. Otherwise the template's own
                ' colour stays.
                If Not SourceActivity.BannerColor = Nothing Then newSrcActivity.BannerColor = SourceActivity.BannerColor


                ' The alarm flag and lead minutes are copied together, so a copied alarm fires the
                ' same number of minutes ahead.
                newSrcActivity.IsAlarmed = SourceActivity.IsAlarmed
                newSrcActivity.LeadMinutes = SourceActivity.LeadMinutes

                newSrcActivity.Details = SourceActivity.Details

                ' The organizer and resources stay the same as the source's.
                newSrcActivity.Organizer = SourceActivity.Organizer
                newSrcActivity.Resources = SourceActivity.Resources

                newSrcActivity.UseAllDayBanner = SourceActivity.UseAllDayBanner

                ' When asked, notifications are suspended only around the save and resumed right
                ' after it.
                If SuspendNotification = True Then HostFramework.Activities.SuspendNotification()


                newSrcActivity.Update()

                If SuspendNotification = True Then HostFramework.Activities.ResumeNotification()


                ' Reloading by ActivityId hands the caller a stored Activity rather than the
                ' template used to create it.
                newActivity = Activities.GetActivityByGuid(HostFramework, newSrcActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.All, True)

                Return newActivity
            Catch ex As Exception
                LogError.Write(ex, "NewActivity")
            End Try
            Return Nothing
        End Function

#End Region

#Region " LOAD ACTIVITY TYPES FROM XML"
        ''' <summary>
        ''' Keeps a rules file in step with the activity types Act reports and returns the saved
        ''' dataset. Rows are matched by type name in "Column2", and the type id goes in "Key".
        ''' </summary>
        Public Shared Function LoadActivityTypesFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String, ByVal DefaultEnabled As Boolean) As Rules
            Dim RulesOut As New Rules
            Dim rw As System.Data.DataRow
            Try
                ' A missing file leaves RulesOut empty, so every active type is added as new
                ' below.
                If IO.File.Exists(FileName) Then RulesOut.ReadXml(FileName)


                Dim ACTS As Act.Framework.Activities.ActivityType()
                Dim acttype As Act.Framework.Activities.ActivityType
                Dim FoundIt As Boolean = False

                ' The type list read here is used for both the add pass and the delete pass.
                ACTS = HostFramework.Activities.GetActivityTypes(False)

                For Each acttype In ACTS
                    FoundIt = False

                    For Each rw In RulesOut.Tables(0).Rows
                        ' A matched row only gets its Key refreshed to the current ActivityTypeId,
                        ' and its isEnabled value is left as it was.
                        If rw("Column2") = acttype.Name Then
                            rw("Key") = acttype.ActivityTypeId
                            rw.AcceptChanges()
                            FoundIt = True
                            Exit For
                        End If
                    Next
                    RulesOut.Tables(0).AcceptChanges()

                    ' Only active types get new rows. An inactive type that already has a row
                    ' keeps it, because the delete pass checks all types. Example: file rows X and
                    ' Y, with types X active, Z active and W inactive. X is kept, Z is added, W is
                    ' not added and Y is removed.
                    If FoundIt = False And acttype.IsActive Then
                        Dim myrow As System.Data.DataRow = RulesOut.Tables("Rules").NewRow

                        myrow.Item("Column2") = acttype.Name
                        ' New types found after the file exists start disabled. DefaultEnabled
                        ' applies only when the file is being created.
                        If IO.File.Exists(FileName) Then
                            myrow.Item("isEnabled") = False
                        Else
                            myrow.Item("isEnabled") = DefaultEnabled
                        End If

                        myrow.Item("Key") = acttype.ActivityTypeId

                        RulesOut.Tables("Rules").Rows.Add(myrow)
                    End If
                Next

                'Delete Rows now not activetypes.
                Dim dlTable As New ArrayList
                ' Rows whose name matches no current type are collected first and removed
                ' afterwards, because removing inside this indexed loop would shift the rows.
                For pcount = 0 To RulesOut.Tables(0).Rows.Count - 1
                    FoundIt = False
                    rw = RulesOut.Tables(0).Rows(pcount)
                    For Each acttype In ACTS
                        If rw("Column2") = acttype.Name Then
                            FoundIt = True
                            Exit For
                        End If
                    Next

                    If FoundIt = False Then
                        dlTable.Add(RulesOut.Tables(0).Rows(pcount))
                    End If
                Next
                For pcount2 = 0 To dlTable.Count - 1
                    RulesOut.Tables(0).Rows.Remove(dlTable(pcount2))
                Next
                RulesOut.Tables(0).AcceptChanges()


                ' Creates the folder part of FileName, as given by Computer.JustPath, so the write
                ' below has somewhere to go.
                If IO.Directory.Exists(Computer.JustPath(FileName)) = False Then
                    IO.Directory.CreateDirectory(Computer.JustPath(FileName))
                End If

                ' Writing the schema lets the later ReadXml restore the column types.
                RulesOut.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)

                ' Rows are cleared before re-reading so ReadXml does not add a second copy of each
                ' row. The returned dataset then holds exactly what was written.
                RulesOut.Tables("Rules").Rows.Clear()

                RulesOut.ReadXml(FileName)
                Return RulesOut
            Catch ex As Exception
                ' Any failure is logged and an empty Rules is returned instead of a half-synced
                ' one.
                LogError.Write(ex, "LoadXMLFileActivityTypes")
            End Try
            Return New Rules
        End Function
#End Region

    End Class
