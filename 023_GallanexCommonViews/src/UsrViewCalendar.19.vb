' Keeps the calendar control's appointments in step with activity events raised by the host
' application, and handles the toolbar that drives the schedule views. The create, update and
' clear handlers patch one appointment in place when an activity is non-recurring: they remove it,
' then add it back from a reloaded copy. Recurring activities and batch changes fall back to a
' full RefreshCalendar instead. The create and update handlers first auto-accept invitations and
' refresh extended fields. Auto-accept brackets its updates with the handler remove/add pair, so
' each activity update runs with the host handlers detached. The view buttons act on whichever
' schedule the command manager's Tag names, and they store the chosen side view in preferences.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities.ActFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.ListsView
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Data
Imports System.Collections
Imports System.Threading
Imports Gallanex.Common.UI
Imports Janus.Windows.Schedule

Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.View
Imports Act.Framework.ActivityResources
Imports Act.Framework.ActivityAccessors

Imports System.Linq
Imports Act.Framework.CustomEntities
Imports System.Globalization

Partial Public Class UsrViewCalendar
    Inherits UserControl


    ''' <summary>
    ''' The canceled flag is passed ByVal, so a handler's change to it is not seen by the code that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrViewGeneric As usrViewGeneric, ByVal canceled As Boolean)
    Public Delegate Sub EventHandlerDoubleClicked(ByVal sender As Object, ByVal e As CustomDoubleClickEventArgs)
    Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub EventHandlerEntitySelected(ByVal sender As Object, ByVal e As CustomEntityItemSelectedEventArgs)

#Region "Act Application Handlers"
    ''' <summary>
    ''' Acts only when the preference is exactly the upper-case string "TRUE", because the
    ''' comparison is case-sensitive. It then sets every entry returned for the guid to Accepted.
    ''' Errors are logged and not rethrown, so the callers carry on.
    ''' </summary>
    Private Sub InvitationAlwaysAccept(ByVal ActivityId As Guid)
        Try
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE" Then
                'CHECK IF USER IS PART OF TEH ATTENDEES

                '*************************************
                '   CHECK ALL ACTIVIES REFERENCES
                '*************************************
                'GET ALL ACTIVITY REFERENCES
                Dim ActivityList As ActivityList = Activities.GetActivityListByGuid(HostFramework, ActivityId, 0)
                ' The handlers are re-added in the Finally block, so they come back even when an
                ' Update throws halfway through the list.
                RemoveHostAppplicationHandlers()
                Try
                    For Each activity As Activity In ActivityList
                        ' Entries that are already accepted are skipped, so Update only runs for
                        ' records that actually change.
                        If activity.InvitationStatus <> ActivityInvitationStatus.Accepted Then
                            activity.InvitationStatus = ActivityInvitationStatus.Accepted
                            activity.Update()
                        End If
                    Next
                Finally
                    AddHostAppplicationHandlers()
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "InvitationAlwaysAccept")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the shared pre-processing first: auto-accept, then extended fields. Only after that
    ''' does it choose between patching the single appointment and refreshing the whole calendar.
    ''' </summary>
    Private Sub ActivityUpdateComplete(ByVal Activity As IActivity)

        Try
            InvitationAlwaysAccept(Activity.ActivityId)
            CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, Activity)

            ' With And rather than AndAlso, GetUsers runs even for recurring activities. Example:
            ' RecurPeriod 0 with one user patches the appointment, while RecurPeriod 0 with two
            ' users, or any recurring activity, calls RefreshCalendar.
            If Activity.RecurPeriod = 0 And Activities.GetUsers(HostFramework, Activity).Count = 1 Then
                ' Reloads from the framework so the appointment added back reflects what was
                ' stored, including the changes made by the two calls above.
                Activity = Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.LoadFirst, True)
                ' The remove call runs before the add, and both use the reloaded activity.
                RemoveActivityFromSchedule(Activity)
                AddActivityToSchedule(Activity)
            Else
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' Looks the deleted key up again so that project totals can be recomputed. If that lookup or
    ''' the totals update throws, RefreshCalendar in the same Try is skipped and only the log entry
    ''' remains.
    ''' </summary>
    Private Sub ActivityDeleteComplete(ByVal activityKey As System.Guid, ByVal startTime As Date, ByVal endTime As Date, ByVal isRecurring As Boolean)
        Try

            Dim ActivityAux As Activity = Activities.GetActivityByGuid(HostFramework, activityKey, Act.Framework.Activities.FirstInstanceRestriction.IfAllAvailableToUserUpdated, True)
            CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, ActivityAux)
            RefreshCalendar()

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub
    ''' <summary>
    ''' Also runs once per activity from ActivityBatchInsertComplete. It stores the reloaded
    ''' activity in the CurrentActivity field, so that field holds the most recently created
    ''' activity once the method returns.
    ''' </summary>
    Private Sub ActivityCreateComplete(ByVal ActivityTemplate As IActivity)

        Dim ResourceTemplate As ActivityResource
        Dim TemplateResources As ActivityResourceCollection
        Dim bUserOnwer As Boolean
        Dim ListaUsers As ActivityList
        Dim oActivity As Activity
        Dim IsUseractivity As Boolean

        Try
            CurrentActivity = Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.LoadFirst, True)

            ' HostApplication can be Nothing, in which case the view-specific steps are skipped.
            ' The view name is compared case-insensitively by upper-casing both sides.
            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName.ToUpper = "Act.UI.ICalendarView".ToUpper Then
                    'CHECK EXTENDED FIELDS
                    CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, CurrentActivity)
                End If
            End If

            ' Auto-accept runs after the extended fields are updated and before any resource is
            ' assigned.
            InvitationAlwaysAccept(CurrentActivity.ActivityId)

            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName.ToUpper = "Act.UI.ICalendarView".ToUpper Then

                    '10/30/09 fix multicolumn
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                        Case "RESOURCE"

                            'ONLY FOR NEW ONES
                            If CurrentActivity.Resources.Count = 0 Then
                                For Each ResourceTemplate In HostFramework.ActivityResources.GetResources()
                                    ' With no current owner, the first resource from GetResources
                                    ' is assigned and the loop stops. Example: resources A and B
                                    ' with no owner selected gives the activity resource A.
                                    If Schedule1.CurrentOwner Is Nothing Then
                                        TemplateResources = New ActivityResourceCollection()
                                        TemplateResources.Add(ResourceTemplate)
                                        bUserOnwer = False
                                        ' The assignment goes through a freshly loaded copy, and
                                        ' only that copy is updated.
                                        Dim ActivityAux As Activity = Activities.GetActivityByGuid(HostFramework, CurrentActivity.ActivityId, 0, True)

                                        ActivityAux.Resources = TemplateResources
                                        ActivityAux.Update()

                                        Exit For
                                    Else
                                        ' With an owner selected, only the resource whose Name
                                        ' equals the owner's Key is assigned. If no name matches,
                                        ' the loop ends without changing the activity.
                                        If Schedule1.CurrentOwner.Key = ResourceTemplate.Name Then
                                            Dim ResourceCol As New ActivityResourceCollection
                                            ResourceCol.Add(ResourceTemplate)
                                            If CurrentActivity.Resources Is ResourceCol = False Then

                                                Dim ActivityAux As Activity = Activities.GetActivityByGuid(HostFramework, CurrentActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.LoadFirst, lisOrganzer)
                                                ActivityAux.Resources = ResourceCol
                                                ActivityAux.Update()
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Case "TYPE"
                        Case "PRIORITYNAME"
                        Case Else
                    End Select
                End If
            End If
            ' This is the same patch-or-refresh rule as the update handler, but without the
            ' single-user check.
            If CurrentActivity.RecurPeriod = 0 Then
                RemoveActivityFromSchedule(CurrentActivity)
                AddActivityToSchedule(CurrentActivity)
            Else
                RefreshCalendar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "CreateActivityComplete")
        End Try

    End Sub


    ''' <summary>
    ''' Unclearing can change totals, so extended fields and project totals are both recomputed
    ''' before the full refresh.
    ''' </summary>
    Private Sub ActivityUnCleared(ByVal cActivity As IActivity)
        Try
            CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, cActivity)
            CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, cActivity)
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try
    End Sub

    ''' <summary>
    ''' A non-recurring cleared activity is removed, and it is re-added only when cleared activities
    ''' are set to show. This handler has no Try block, so exceptions reach the caller, unlike the
    ''' other handlers.
    ''' </summary>
    Private Sub ActivityCleared(ByVal cActivity As IActivity)

        If cActivity.RecurPeriod = 0 Then
            RemoveActivityFromSchedule(cActivity)
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then AddActivityToSchedule(cActivity)
        Else
            RefreshCalendar()
        End If


    End Sub

    Public Shared Sub ActivityChanged(ByVal activity As IActivity)

    End Sub


    ''' <summary>
    ''' Each activity takes the full create path. Example: three recurring activities in one batch
    ''' cause three RefreshCalendar calls.
    ''' </summary>
    Friend Sub ActivityBatchInsertComplete(ByVal activities As IActivity())

        Dim activity As IActivity
        For Each activity In activities
            ActivityCreateComplete(activity)
        Next

    End Sub
    ''' <summary>
    ''' The instance keys are not consulted; the whole calendar is refreshed.
    ''' </summary>
    Private Sub ActivityBatchRescheduleComplete(ByVal instanceKeys As Guid())
        RefreshCalendar()
    End Sub

    ''' <summary>
    ''' As with reschedule, a batch delete refreshes everything rather than removing individual
    ''' appointments.
    ''' </summary>
    Private Sub ActivityBatchDeleteComplete(ByVal instanceKeys As Guid())
        RefreshCalendar()
    End Sub


    ''' <summary>
    ''' Refreshes only when a host exists and the view name matches exactly. This comparison is
    ''' case-sensitive, unlike the one in the create handler.
    ''' </summary>
    Private Sub ActivityBroadcastChangeDetected(ByVal activityTransportInfo As Act.Framework.Activities.IActivity)
        Try

            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                    RefreshCalendar()
                Else
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_BroadcastActivityChangeDetected")
        End Try
    End Sub
#End Region

#Region "Custom Settings"

    ''' <summary>
    ''' An event can only be raised from its declaring class, so other code in the assembly calls
    ''' this Friend method to raise MasterSwitchChanged.
    ''' </summary>
    Friend Sub RaiseMasterSwitchChanged()
        RaiseEvent MasterSwitchChanged(Me, New EventArgs())
    End Sub

#End Region
#Region "Events ListView"
    Enum ScheduleMode
        DayView
        MonthView
        WeekView
        WorkWeek
    End Enum
    ''' <summary>
    ''' btnPrint_Click compares ViewModeCurrent with these values to choose which print preview to
    ''' open.
    ''' </summary>
    Enum ViewMode
        Schedule
        Timeline
    End Enum


#End Region
#Region "Activity Methods"
    ''' <summary>
    ''' Works on the first selected appointment only. Its Tag is converted to Activity, and a Tag of
    ''' another type makes the conversion throw, which is logged.
    ''' </summary>
    Private Sub ClearActivity()
        Try
            If Schedule1.SelectedAppointments.Count = 0 Then Exit Sub
            ClearActivity(Schedule1.SelectedAppointments(0).Tag, Schedule1.SelectedAppointments(0))
        Catch ex As Exception
            LogError.Write(ex, "ClearActivity:Selected")
        End Try
    End Sub

    ''' <summary>
    ''' The IsCleared flag selects the path: an uncleared activity goes through the clear flow and a
    ''' cleared one is uncleared.
    ''' </summary>
    Private Sub ClearActivity(ByVal Activity As Activity, ByVal SelectedSelectedAppointment As ScheduleAppointment)
        Try

            'Check if the invitations is to accept always
            'SHIELD MODE
            Dim InvitationAlwaysAccept As Boolean = (PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE")
            Dim EditStyle1 As Gallanex.Common.Classes.Activities.EditStyle
            If Activity Is Nothing Then
                MessageBox.Show("Could not find activity in the database." & ControlChars.Cr & "It may have been removed or cleared.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '02/08/06 include space shared
            If Not Activity.IsCleared Then
                ' The edit style comes from the type lookup first. Library doctor and patient
                ' modes then force Generic, and Ctrl+Alt finally forces Activity, so the keyboard
                ' override wins over everything else.
                EditStyle1 = Activities.GetEditStyle(odsTypesEditForms, Activity.TypeName)
                If EntityViewMode = EntityViewMode.LibraryDoctor Or EntityViewMode = EntityViewMode.LibraryPatients Then
                    EditStyle1 = Gallanex.Common.Classes.Activities.EditStyle.Generic
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle1 = Gallanex.Common.Classes.Activities.EditStyle.Activity
                End If

                ' Private activities can be cleared only by their organizer. Anyone else gets a
                ' message and nothing changes.
                If Activity.IsPrivate And Not Activity.IsLoggedUserOrganizer Then
                    MessageBox.Show("This activity is private.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The delegation grantor for the activity's accessor id is passed along, so
                    ' clearing runs on behalf of that grantor.
                    Activities.ClearActivity(HostApplication, HostFramework, Activity, HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.AccessorActivityId), EditStyle1)
                End If
            Else
                Activities.UnClearActivity(HostApplication, Activity)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ClearActivity")
        End Try
    End Sub


    ''' <summary>
    ''' Deletes through the shared helper, passing the grantor that the framework reports for the
    ''' logged user.
    ''' </summary>
    Private Sub DeleteActivity(ByVal Activity As Activity)
        Try
            Dim UserDelegating As ActivityAccessor = Nothing
            UserDelegating = HostFramework.CalendarDelegates.UserAsDelegationGrantor()

            Activities.DeleteActivity(HostFramework, Activity, UserDelegating, True)

        Catch ex As Exception
            LogError.Write(ex, "DeleteActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same privacy rule as clearing. It hides the tooltip and shows a wait cursor
    ''' while the edit runs, and the Finally block restores both even when the edit throws.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Activity)
        Try

            If Activity.IsPrivate And Not Activity.IsLoggedUserOrganizer Then
                MessageBox.Show("This activity is private.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ShowSuperToolTip = False
            Try
                Cursor.Current = Cursors.WaitCursor


                ' Library modes always use the Generic style and skip both the type lookup and the
                ' Ctrl+Alt override.
                If EntityViewMode = EntityViewMode.LibraryDoctor Or EntityViewMode = EntityViewMode.LibraryPatients Then
                    Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, Activity, False, Gallanex.Common.Classes.Activities.EditStyle.Generic, EntityManagerExtended, EntityManagerRelation)
                Else
                    Dim EditStyle1 As Gallanex.Common.Classes.Activities.EditStyle

                    EditStyle1 = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, Activity.TypeName)

                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        EditStyle1 = Gallanex.Common.Classes.Activities.EditStyle.Activity
                    End If

                    Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, Activity, False, EditStyle1, EntityManagerExtended, EntityManagerRelation)
                End If

            Finally
                ShowSuperToolTip = True
                Cursor.Current = Cursors.Default
            End Try


        Catch ex As Exception
            LogError.Write(ex, "EditActivity")
        End Try
    End Sub
#End Region

#Region "Timer"
    ''' <summary>
    ''' When the host is showing another view, the refresh is deferred by raising the
    ''' NeedToRefreshCalendarViewPlus flag. Without a host the calendar is always refreshed.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick

        If Not HostApplication Is Nothing Then
            If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                RefreshCalendar()
            Else
                NeedToRefreshCalendarViewPlus = True
            End If
        Else
            RefreshCalendar()
        End If

    End Sub
#End Region

#Region "PREVIOUS AND NEXT BUTTONS"
    ''' <summary>
    ''' Replaces collapsedGroupRows with the Values of the rows that are currently collapsed.
    ''' RestoreGroupsState reads this list, so it should run after this method.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal timeline As Janus.Windows.TimeLine.TimeLine)
        Try
            collapsedGroupRows = New ArrayList

            For Each timelineGroupRow In timeline.GetGroupRows()
                If Not timelineGroupRow.Expanded Then
                    collapsedGroupRows.Add(timelineGroupRow.Value)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")

        End Try
    End Sub

    ''' <summary>
    ''' Only collapses rows whose Value was saved and leaves every other row as it is. If
    ''' collapsedGroupRows is not set yet, the resulting exception is logged.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal timeline As Janus.Windows.TimeLine.TimeLine)
        Try
            For Each timelineGroupRow In timeline.GetGroupRows()
                If collapsedGroupRows.Contains(timelineGroupRow.Value) Then
                    timelineGroupRow.Expanded = False
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

#End Region

#Region "TOOLBAR"
    ''' <summary>
    ''' Navigation always moves Schedule1, never the side day view.
    ''' </summary>
    Private Sub bntPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntPrevious.Click

        Schedule1.MovePrevious()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Schedule1.MoveNext()
    End Sub

    Private Sub btnToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToday.Click
        GoToToday()
    End Sub

    ''' <summary>
    ''' The target schedule is ScheduleDayView when UiCommandManager1.Tag equals its Name, and
    ''' Schedule1 otherwise. The host day view and the saved preference are updated in either case.
    ''' </summary>
    Private Sub btnViewDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewDay.Click
        Dim vs As Janus.Windows.Schedule.Schedule
        If UiCommandManager1.Tag = ScheduleDayView.Name Then
            vs = ScheduleDayView
        Else
            vs = Schedule1
        End If
        vs.View = ScheduleView.Day
        HostApplication.UIActivityManager.ShowCalendarDay("")
        uiPanelDayView.Text = "DayView"
        PreferencesCVP.SetValue("Calendar.SecondView.ViewMode", "DAYVIEW")
    End Sub

    ''' <summary>
    ''' The hint appears when the main Schedule1 shows a single day, because the side view should
    ''' cover a shorter span than the main view.
    ''' </summary>
    Private Sub btnViewWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewWork.Click
        Dim vs As Janus.Windows.Schedule.Schedule
        If UiCommandManager1.Tag = ScheduleDayView.Name Then
            vs = ScheduleDayView
        Else
            vs = Schedule1
        End If
        vs.View = ScheduleView.WorkWeek
        HostApplication.UIActivityManager.ShowCalendarWorkWeek("")

        uiPanelDayView.Text = "WorkWeek"
        PreferencesCVP.SetValue("Calendar.SecondView.ViewMode", "WORKWEEKVIEW")
        If Schedule1.View = ScheduleView.Day Then
            MessageBox.Show("This side view displays activities from the view on the left." & vbCr & vbCr & "It should be smaller than  the left side. Example: Daily ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub btnViewWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewWeek.Click
        Dim vs As Janus.Windows.Schedule.Schedule
        If UiCommandManager1.Tag = ScheduleDayView.Name Then
            vs = ScheduleDayView
        Else
            vs = Schedule1
        End If
        vs.View = ScheduleView.Week
        ' The week button alone sets the host calendar's view mode explicitly before showing the
        ' week.
        HostApplication.UIActivityManager.GetCalendarView().ViewMode = CalendarViewMode.Week
        HostApplication.UIActivityManager.ShowCalendarWeek("")

        uiPanelDayView.Text = "WeekView"
        PreferencesCVP.SetValue("Calendar.SecondView.ViewMode", "WEEKVIEW")
        If Schedule1.View = ScheduleView.Day Then
            MessageBox.Show("This side view displays activities from the view on the left." & vbCr & vbCr & "It should be smaller than  the left side. Example: Daily ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Month is the widest view, so the hint appears when the main view is Day, WorkWeek or Week.
    ''' </summary>
    Private Sub btnViewMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewMonth.Click
        Dim vs As Janus.Windows.Schedule.Schedule
        If UiCommandManager1.Tag = ScheduleDayView.Name Then
            vs = ScheduleDayView
        Else
            vs = Schedule1
        End If
        vs.View = ScheduleView.Month
        HostApplication.UIActivityManager.ShowCalendarMonth("")
        uiPanelDayView.Text = "MonthView"
        PreferencesCVP.SetValue("Calendar.SecondView.ViewMode", "MONTHVIEW")
        If Schedule1.View = ScheduleView.Day Or Schedule1.View = ScheduleView.WorkWeek Or Schedule1.View = ScheduleView.Week Then
            MessageBox.Show("This side view displays activities from the view on the left." & vbCr & vbCr & "It should be smaller than  the left side. Example: Daily or weekly ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnToggleTimeline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToggleTimeline.Click
        swapViewMode()
    End Sub

#End Region

    Private Sub btnDireactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDireactions.Click

    End Sub

    ''' <summary>
    ''' A Contact tag does nothing. A sub-entity tag opens its own lookup, and any other tag, or no
    ''' selection at all, opens the generic lookup.
    ''' </summary>
    Private Sub btnCreateLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLookup.Click
        Dim vs As Janus.Windows.Schedule.Schedule
        If UiCommandManager1.Tag = ScheduleDayView.Name Then
            vs = ScheduleDayView
        Else
            vs = Schedule1
        End If

        If vs.SelectedAppointments.Count > 0 Then
            If TypeOf vs.SelectedAppointments(0).Tag Is Act.Framework.Contacts.Contact Then
            ElseIf TypeOf vs.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                CreateLookupSubEntity(CType(vs.SelectedAppointments(0).Tag, CustomSubEntityGallanex))
            Else
                CreateLookup()
            End If
        Else
            CreateLookup()
        End If
    End Sub

    ''' <summary>
    ''' Chooses the schedule or timeline preview from the current view mode.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If Me.ViewModeCurrent = ViewMode.Schedule Then
            SchedulePrintPreview(Me)
        Else
            TimelinePrintPreview(Me)
        End If
    End Sub

    Private Sub btnDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDocument.Click
        OpenDialogPrint(0)
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        OpenExportToExcel()
    End Sub

    Private Sub btnFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFields.Click
        OpenColumnsForAppointments()
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        OpenColorRules(0, 0)
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        OpenAbout("TabCalendar")
    End Sub

    ''' <summary>
    ''' Each press flips the sidebar group between visible and hidden.
    ''' </summary>
    Private Sub btnPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanel.Click
        UiPanelGroupSideBar.Visible = Not UiPanelGroupSideBar.Visible
    End Sub

    Private Sub btnPanelFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanelFilters.Click
        UiPanelGroupPreferences.Visible = Not UiPanelGroupPreferences.Visible
    End Sub
End Class

'Custom control to add the DoubleBuffered propetty
Public Class DBPanel
    Inherits Panel
    ''' <summary>
    ''' DoubleBuffered is a protected member of Control, so a subclass is needed to switch it on;
    ''' this reduces flicker when the panel repaints.
    ''' </summary>
    Public Sub New()
        DoubleBuffered = True
    End Sub
End Class
