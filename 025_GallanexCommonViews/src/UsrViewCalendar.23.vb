' Keeps the calendar control in step with activity events from the Act host and carries out the
' user's clear, edit and delete actions on scheduled activities. Create, update, clear and
' uncleared handlers refresh extended fields and project totals, and may track the activity into a
' project or mark invitations accepted. Each handler then either swaps the single affected
' appointment in the schedule or rebuilds the whole calendar with RefreshCalendar. A timer
' refreshes the calendar, or sets a flag to refresh it later when another host view is showing.
' Collapsed timeline groups are recorded in the shared collapsedGroupRows list and collapsed again
' afterwards.
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.CommandBars
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.Properties
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityResources
Imports Act.Framework.Accessors
Imports Act.Framework.ResourceGroups
Imports Act.Framework.LookupTables
Imports Act.Framework.Contacts
Imports Act.Framework.Individuals
Imports Act.Framework.CustomEntityItems
Imports Act.Framework.CustomEntities
Imports Act.Framework.CustomProperties
Imports Act.Framework.Documents
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Public Class UsrViewCalendar
    Inherits UserControl

#Region " INPUTS "

#End Region

#Region " OBJECTS "

#End Region

#Region " VARIABLES "
#End Region

#Region " CONTROL AD'S - POSSIBLE MOVE TO BASE CLASS "

    ''' <summary>
    ''' Runs only when the Calendar.ACTInvitationAlwaysAccept preference is exactly "TRUE". It loads
    ''' every activity returned for the key, with no first-instance restriction, and sets any that
    ''' are not yet accepted to Accepted. Host handlers are detached while the updates run and
    ''' reattached in Finally, so a failing Update still leaves them attached.
    ''' </summary>
    Private Sub InvitationAlwaysAccept(ByVal ActivityId As Guid)
        Dim lisWithInvitationStatus As ActivityList
        Try
            If Me.PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE" Then
                lisWithInvitationStatus = Gallanex.Common.Classes.Activities.GetActivityListByGuid(Me.HostFramework, ActivityId, FirstInstanceRestriction.None)
                Me.RemoveHostAppplicationHandlers()
                Try
                    Dim lAct As Act.Framework.Activities.Activity
                    For Each lAct In lisWithInvitationStatus
                        ' Skipping activities that are already accepted avoids an Update call for
                        ' each of them.
                        If lAct.InvitationStatus <> ActivityInvitationStatus.Accepted Then
                            lAct.InvitationStatus = ActivityInvitationStatus.Accepted
                            lAct.Update()
                        End If
                    Next
                Finally
                    Me.AddHostAppplicationHandlers()
                End Try
            End If
        Catch ex As Exception
            ' Failures are logged and swallowed, so callers carry on with their own steps.
            Gallanex.Common.Utilities.LogError.Write(ex, "InvitationAlwaysAccept")
        End Try

    End Sub

    ''' <summary>
    ''' Invitations are accepted first, then extended fields are updated. Project tracking runs only
    ''' when the per-database switch is on and a project entity manager exists. For a database named
    ''' Sales, the key read is "Sales.ActivityTracking.Switch".
    ''' </summary>
    Private Sub ActivityUpdateComplete(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            InvitationAlwaysAccept(Activity.ActivityId)
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(Me.HostFramework, CType(Activity, Act.Framework.Activities.Activity))

            If Me.Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" AndAlso Not Me.EntityManagerProject Is Nothing Then
                If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(Me.HostFramework, Activity.Type, Me.odsTypesProjects) Then
                    Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, CType(Activity, Act.Framework.Activities.Activity), Me.EntityManagerProject, Me.Preferences)
                End If
                ' Project totals are updated whenever the switch is on, even when the activity
                ' type cannot be tracked.
                Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(Me.HostFramework, CType(Activity, Act.Framework.Activities.Activity))

            End If

            ' And does not short-circuit, so GetUsers runs even for recurring activities. A
            ' recurring activity, or one with other than exactly one user, goes to the full
            ' RefreshCalendar path instead of a single-appointment swap.
            If Activity.RecurPeriod = ActivityRecurPeriod.None And Gallanex.Common.Classes.Activities.GetUsers(Me.HostFramework, CType(Activity, Act.Framework.Activities.Activity)).Count = 1 Then
                'Get back a fresh instance that can easily be added to the schedule, as it has no exceptions.
                Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, Activity.ActivityId, FirstInstanceRestriction.Current, True)
                ' Removing and then adding replaces the existing appointment with one built from
                ' the fresh instance.
                RemoveActivityFromSchedule(CType(Activity, Act.Framework.Activities.Activity))
                AddActivityToSchedule(CType(Activity, Act.Framework.Activities.Activity))
            Else
                RefreshCalendar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub


    Private Sub ActivityDeleteComplete(ByVal activityKey As Guid, ByVal startTime As Date, ByVal endTime As Date, ByVal isRecurring As Boolean)
        Try
            Dim cActivity As Act.Framework.Activities.Activity
            ' The key is used to reload the activity, so project totals can be recomputed before
            ' the calendar is rebuilt.
            cActivity = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, activityKey, CType(2, FirstInstanceRestriction), True)
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(Me.HostFramework, cActivity)
            RefreshCalendar()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub


    ''' <summary>
    ''' The activity is reloaded with the Current restriction, rather than using the template. The
    ''' view check here upper-cases both sides, so any casing of "Act.UI.ICalendarView" passes.
    ''' Extended fields, tracking and totals are handled only while that view is showing, but
    ''' invitation acceptance runs in every view.
    ''' </summary>
    Private Sub ActivityCreateComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)

        Try

            Dim clsActivity As Act.Framework.Activities.Activity


            clsActivity = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.Current, True)

            If Not Me.HostApplication Is Nothing AndAlso Me.HostApplication.CurrentViewName.ToUpper() = "Act.UI.ICalendarView".ToUpper() Then

                Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(Me.HostFramework, clsActivity)

                If Me.Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" AndAlso Not Me.EntityManagerProject Is Nothing Then
                    If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(Me.HostFramework, clsActivity.Type, Me.odsTypesProjects) Then
                        Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, clsActivity, Me.EntityManagerProject, Me.Preferences)
                    End If
                    Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(Me.HostFramework, clsActivity)
                End If
            End If


            ' This runs outside the view check, so invitations are accepted even when another host
            ' view is current.
            InvitationAlwaysAccept(clsActivity.ActivityId)

            If Not Me.HostApplication Is Nothing AndAlso Me.HostApplication.CurrentViewName.ToUpper() = "Act.UI.ICalendarView".ToUpper() Then

                ' Only "RESOURCE" does any work. "USER", "TYPE", "PRIORITYNAME" and any other
                ' value leave the activity as it is.
                Dim strMultipleColumn As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")

                Select Case strMultipleColumn
                    Case Is = "USER"
                        'Do nothing not required.

                    Case Is = "RESOURCE"
                        'Check to see if user is a resource.
                        If clsActivity.Resources.Count = 0 Then
                            Dim lisResources As ActivityResourceCollection
                            Dim clsResource As Act.Framework.ActivityResources.ActivityResource

                            ' Resources are visited in the order GetResources returns them. With
                            ' no current schedule owner, the first resource is assigned and the
                            ' loop ends.
                            For Each clsResource In Me.HostFramework.ActivityResources.GetResources()

                                If Me.Schedule1.CurrentOwner Is Nothing Then
                                    lisResources = New Act.Framework.ActivityResources.ActivityResourceCollection()
                                    lisResources.Add(clsResource)
                                    Dim lisactivity As Act.Framework.Activities.Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, clsActivity.ActivityId, FirstInstanceRestriction.None, True)
                                    lisactivity.Resources = lisResources
                                    lisactivity.Update()
                                    Exit For
                                ElseIf Me.Schedule1.CurrentOwner.Key = clsResource.Name Then
                                    lisResources = New Act.Framework.ActivityResources.ActivityResourceCollection()
                                    lisResources.Add(clsResource)
                                    If clsActivity.Resources Is lisResources Then
                                    Else
                                        'Set the resource as the current resource.
                                        Dim lisactivity As Act.Framework.Activities.Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, clsActivity.ActivityId, FirstInstanceRestriction.Current, Me.lisOrganzer)
                                        lisactivity.Resources = lisResources
                                        lisactivity.Update()
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                    Case Is = "TYPE"

                    Case Is = "PRIORITYNAME"
                End Select

            End If

            ' Recurring activities rebuild the whole calendar. A single one is swapped in place,
            ' so an invitation accepted above shows at once.
            If Not clsActivity.RecurPeriod = ActivityRecurPeriod.None Then
                RefreshCalendar()
            Else
                'NOTE 23/06/2007 - Always remove and re-add as activity may have been accepted.

                RemoveActivityFromSchedule(clsActivity)
                AddActivityToSchedule(clsActivity)

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateActivityComplete")
        End Try
    End Sub


    ''' <summary>
    ''' After extended fields and project totals are updated, the whole calendar is rebuilt, whether
    ''' or not the activity recurs.
    ''' </summary>
    Private Sub ActivityUnCleared(ByVal cActivity As Act.Framework.Activities.IActivity)
        Try

            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(Me.HostFramework, CType(cActivity, Act.Framework.Activities.Activity))
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(Me.HostFramework, CType(cActivity, Act.Framework.Activities.Activity))

            RefreshCalendar()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try

    End Sub

    ''' <summary>
    ''' A non-recurring activity loses its appointment and gets it back only when
    ''' Calendar.Show.Cleared is "TRUE". A recurring one rebuilds the calendar. With no Try here,
    ''' exceptions reach the caller.
    ''' </summary>
    Private Sub ActivityCleared(ByVal cActivity As Act.Framework.Activities.IActivity)
        If cActivity.RecurPeriod = ActivityRecurPeriod.None Then
            RemoveActivityFromSchedule(CType(cActivity, Act.Framework.Activities.Activity))
            If Me.PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                AddActivityToSchedule(CType(cActivity, Act.Framework.Activities.Activity))
            End If
        Else
            RefreshCalendar()
        End If
    End Sub

    Friend Shared Sub ActivityChanged(ByVal activity As IActivity)
    End Sub

    ''' <summary>
    ''' Each activity goes through the full create handling in order. Three recurring activities
    ''' therefore cause three calendar rebuilds.
    ''' </summary>
    Friend Sub ActivityBatchInsertComplete(ByVal activities() As Act.Framework.Activities.IActivity)
        Dim activity As IActivity
        For Each activity In activities
            ActivityCreateComplete(activity)
        Next
    End Sub

    ''' <summary>
    ''' The instance keys are not consulted; any batch reschedule rebuilds the whole calendar.
    ''' </summary>
    Private Sub ActivityBatchRescheduleComplete(ByVal instanceKeys() As Guid)
        RefreshCalendar()
    End Sub

    ''' <summary>
    ''' As with reschedules, the keys are ignored and the whole calendar is rebuilt.
    ''' </summary>
    Private Sub ActivityBatchDeleteComplete(ByVal instanceKeys() As Guid)
        RefreshCalendar()
    End Sub

    Private Sub ActivityBroadcastChangeDetected(ByVal activityTransportInfo As Act.Framework.Activities.IActivity)

        Try

            ' This comparison is exact, unlike the upper-cased check in ActivityCreateComplete, so
            ' only "Act.UI.ICalendarView" in this casing triggers a refresh.
            If Not Me.HostApplication Is Nothing AndAlso Me.HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                RefreshCalendar()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_BroadcastActivityChangeDetected")
        End Try
    End Sub

    Friend Sub RaiseMasterSwitchChanged()
        ' The control is the sender, and the event carries empty EventArgs.
        RaiseEvent MasterSwitchChanged(Me, New EventArgs)
    End Sub

#End Region

#Region " ACTIVITY ACTIONS "


    ''' <summary>
    ''' Acts on the first selected appointment only, and returns quietly when nothing is selected. A
    ''' Tag that is not an Activity makes CType throw, and that is logged.
    ''' </summary>
    Private Sub ClearActivity()
        Try
            If Schedule1.SelectedAppointments.Count = 0 Then Exit Sub
            ClearActivity(CType(Schedule1.SelectedAppointments(0).Tag, Act.Framework.Activities.Activity), Schedule1.SelectedAppointments(0))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearActivity:Selected")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the cleared state: an uncleared activity is cleared, and a cleared one is uncleared.
    ''' When the edit style is chosen, the last rule wins. A CalendarView-mode activity with
    ''' Ctrl+Alt held ends up with Default, not Impact_DefaultBlank.
    ''' </summary>
    Private Sub ClearActivity(ByVal Activity As Act.Framework.Activities.Activity, ByVal SelectedSelectedAppointment As Janus.Windows.Schedule.ScheduleAppointment)

        Dim blnAlwaysAccept As Boolean
        Dim psdtOrgAccept As String
        Try
            psdtOrgAccept = Me.PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept")
            If psdtOrgAccept = "TRUE" Then
                blnAlwaysAccept = True
            Else
                blnAlwaysAccept = False
            End If

            ' A Nothing activity, as from a selected appointment with an empty Tag, is reported to
            ' the user and nothing else happens.
            If Activity Is Nothing Then
                MessageBox.Show("Could not find activity in the database." & ControlChars.Cr & "It may have been removed or cleared.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Activity.IsCleared = False Then
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle
                EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.odsTypesEditForms, Activity.TypeName)

                If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ImpactCalendar Or Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.CalendarView Then
                    EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Impact_DefaultBlank
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Default
                End If

                ' Only the organizer may clear a private activity. Anyone else sees a message and
                ' the activity stays uncleared.
                If Activity.IsPrivate And Activity.IsLoggedUserOrganizer = False Then
                    MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    ' The delegate grantor is looked up from the activity's accessor id and passed
                    ' along with the chosen edit style.
                    Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, Activity, Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.AccessorActivityId), EditStyle)
                End If
            Else
                ' Unclearing takes this branch without the private-activity check used for
                ' clearing.
                Gallanex.Common.Classes.Activities.UnClearActivity(Me.HostApplication, Activity)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearActivity")
        End Try
    End Sub

    Private Sub DeleteActivity(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Dim clsAccessor As Act.Framework.ActivityAccessors.ActivityAccessor = Nothing
            ' The current user, as delegation grantor, is passed to the shared delete routine.
            clsAccessor = Me.HostFramework.CalendarDelegates.UserAsDelegationGrantor()
            Gallanex.Common.Classes.Activities.DeleteActivity(Me.HostFramework, Activity, clsAccessor, True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DeleteActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Private activities open only for their organizer. Tooltips are switched off and a wait
    ''' cursor is shown during the edit, and Finally restores both even if the edit throws.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Act.Framework.Activities.Activity)

        Try
            If Activity.IsPrivate And Activity.IsLoggedUserOrganizer = False Then
                MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else


                Me.ShowSuperToolTip = False
                Try
                    Cursor.Current = Cursors.WaitCursor

                    ' In the two calendar modes, Impact_DefaultBlank is always used and Ctrl+Alt
                    ' has no effect. This differs from ClearActivity, where Ctrl+Alt still forces
                    ' Default.
                    If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ImpactCalendar Or Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.CalendarView Then
                        'Calendar View CRM
                        Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, Activity, False, Gallanex.Common.Classes.Activities.EditStyle.Impact_DefaultBlank, Me.EntityManagerExtended, EntityManagerRelation)
                    Else
                        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle
                        EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.odsTypesEditForms, Activity.TypeName)

                        ' In other modes the type's configured style applies unless Ctrl+Alt is
                        ' held, which forces Default.
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                            EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Default
                        End If

                        Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, Activity, False, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
                    End If
                Finally
                    Me.ShowSuperToolTip = True
                    Cursor.Current = Cursors.Default
                End Try

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditActivity")
        End Try
    End Sub

#End Region

#Region " APPLICATION REFRESH "

    ''' <summary>
    ''' Without a host the calendar always refreshes. With a host, it refreshes only while the
    ''' calendar view is showing, and otherwise the refresh is put off by setting
    ''' NeedToRefreshCalendarViewPlus.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If Not Me.HostApplication Is Nothing Then
            If Me.HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                RefreshCalendar()
            Else
                'Need to refresh calendarviewplus due to one being loaded.
                NeedToRefreshCalendarViewPlus = True
            End If
        Else
            RefreshCalendar()
        End If
    End Sub


    ''' <summary>
    ''' Replaces collapsedGroupRows with a new list holding the Value of each collapsed group row;
    ''' expanded rows are not recorded. RestoreGroupsState reads this list.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal timeLineView As Janus.Windows.TimeLine.TimeLine)
        Try
            collapsedGroupRows = New ArrayList
            Dim rows() As TimeLineGroupRow = timeLineView.GetGroupRows

            Dim row As TimeLineGroupRow
            For Each row In rows
                If Not row.Expanded Then collapsedGroupRows.Add(row.Value)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Only collapses rows and never expands them. Rows match when a saved value Equals the row's
    ''' Value, so a rebuilt row with an equal value is collapsed again. If the list is still
    ''' Nothing, Contains throws and the error is only logged.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal timeLineView As Janus.Windows.TimeLine.TimeLine)
        Try
            Dim rows() As TimeLineGroupRow = timeLineView.GetGroupRows
            Dim row As TimeLineGroupRow
            For Each row In rows
                If collapsedGroupRows.Contains(row.Value) Then
                    row.Expanded = False
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Explicit values tie each member to a fixed integer, from DayView as 0 to WorkWeek as 3.
    ''' </summary>
    Public Enum ScheduleMode
        DayView = 0
        MonthView = 1
        WeekView = 2
        WorkWeek = 3
    End Enum
    ''' <summary>
    ''' Picks between the schedule display and the timeline display.
    ''' </summary>
    Public Enum ViewMode
        Schedule = 0
        Timeline = 1
    End Enum

    ''' <summary>
    ''' canceled is passed ByVal, so a handler that sets it does not change the raiser's variable.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrViewGeneric As usrViewGeneric, ByVal canceled As Boolean)

    ''' <summary>
    ''' Carries double-click details in CustomDoubleClickEventArgs.
    ''' </summary>
    Public Delegate Sub EventHandlerDoubleClicked(ByVal sender As Object, ByVal e As CustomDoubleClickEventArgs)

    ''' <summary>
    ''' Used for events about a custom entity item.
    ''' </summary>
    Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

    ''' <summary>
    ''' Used when a custom entity item is selected.
    ''' </summary>
    Public Delegate Sub EventHandlerEntitySelected(ByVal sender As Object, ByVal e As CustomEntityItemSelectedEventArgs)

End Class

#Region " DB Panel "

''' <summary>
''' A Panel with double buffering switched on, so it paints to an off-screen buffer first, which
''' reduces flicker while it redraws.
''' </summary>
Public Class DBPanel : Inherits Panel

    Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub
End Class

#End Region
