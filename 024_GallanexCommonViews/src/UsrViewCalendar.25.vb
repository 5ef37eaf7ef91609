' Extends the calendar user control with schedule printing and with handlers that keep the
' schedule in step with activity changes in the host application. Stored preferences in
' PreferencesCVP configure fonts, headers and footers on a print document bound to Schedule1. The
' create, update, clear, delete, batch and broadcast handlers each bring extended fields, project
' tracking and project totals up to date, then redraw the schedule. For a single, non-recurring
' activity they replace just its appointment; otherwise they call RefreshCalendar. Invitation
' auto-accept detaches the host application handlers while it writes and reattaches them
' afterwards, and the clear and delete helpers act on an activity taken from a selected
' appointment.
Imports Act.Framework.Activities
Imports Act.Framework.ActivityTypes

Imports gcalendar.gCalendar
Imports Gallanex.Common
Imports Gallanex.Common.Auth
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.CustomSubEntityRelations

Imports Janus.Windows.GridEX

Imports System.Linq
Imports Act.Framework.Activities.Activity.ActivityEditInfo

Imports Act.Shared.Collections

Partial Public Class UsrViewCalendar

    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    'Declare an event.

    'Entity

    'Default EntityDataMode

#End Region

#Region " Print/Preview"

    ''' <summary>
    ''' Copies the stored print preferences onto the given print document and binds it to Schedule1.
    ''' Font settings come first in their own Try, so a bad font value still leaves the header,
    ''' footer and layout settings to be applied.
    ''' </summary>
    Private Sub PrintPreviewLoadPreferences(ByVal SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument)

        Try


            ' Any exception while building a font is swallowed here. Fonts already set keep their
            ' values, but every font block after the failing one is skipped. For example, a
            ' non-numeric week font size leaves the day font applied and the month, header, footer
            ' and date heading fonts at their defaults.
            Try

                With PreferencesCVP
                    ' Each font is built only when its Size preference is non-empty. Style flags
                    ' are added together, and Regular is zero. So Bold "TRUE", Italic "FALSE" and
                    ' Underline "TRUE" give Bold + Regular + Underline, which equals Bold Or
                    ' Underline. Any value other than "TRUE" leaves that style off.
                    If .GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then _
                        SchedulePrintDocument.DayFont = New Font(.GetValue("Schedule.PrintDayFont.Name"), CSng(.GetValue("Schedule.PrintDayFont.Size")), _
                                                          IIf(.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                          IIf(.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                          IIf(.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                          GraphicsUnit.Point)


                    ' Same pattern for the week view font; it runs only if the day font block did
                    ' not throw.
                    If .GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then _
                         SchedulePrintDocument.WeekFont = New Font(.GetValue("Schedule.PrintWeekFont.Name"), CSng(.GetValue("Schedule.PrintWeekFont.Size")), _
                                                          IIf(.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                          IIf(.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                          IIf(.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                          GraphicsUnit.Point)


                    ' Month view font, using the same size gate and style addition.
                    If .GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then _
                        SchedulePrintDocument.MonthFont = New Font(.GetValue("Schedule.PrintMonthFont.Name"), CSng(.GetValue("Schedule.PrintMonthFont.Size")), _
                                                         IIf(.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                         GraphicsUnit.Point)


                    ' Header font; its text fields are set further down, outside the font Try.
                    If .GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then _
                        SchedulePrintDocument.HeaderFont = New Font(.GetValue("Schedule.PrintHeaderFont.Name"), CSng(.GetValue("Schedule.PrintHeaderFont.Size")), _
                                                         IIf(.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                         GraphicsUnit.Point)


                    ' Footer font, built the same way.
                    If .GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then _
                        SchedulePrintDocument.FooterFont = New Font(.GetValue("Schedule.PrintFooterFont.Name"), CSng(.GetValue("Schedule.PrintFooterFont.Size")), _
                                                         IIf(.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                         GraphicsUnit.Point)


                    ' Font for the date headings, read from the "Schedule.PrintDateHeadingFont"
                    ' keys.
                    If .GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then _
                        SchedulePrintDocument.DateHeadingsFont = New Font(.GetValue("Schedule.PrintDateHeadingFont.Name"), CSng(.GetValue("Schedule.PrintDateHeadingFont.Size")), _
                                                         IIf(.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                         IIf(.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                         GraphicsUnit.Point)

                End With
            Catch ex As Exception

            End Try

            ' Header and footer texts are copied as stored. An empty preference gives an empty
            ' section, except the center header, which falls back below.
            With PreferencesCVP
                SchedulePrintDocument.HeaderLeft = .GetValue("Schedule.PrintLeftHeader")

                SchedulePrintDocument.HeaderCenter = .GetValue("Schedule.PrintCenterHeader")
                'If the header center is not defined, default to the document name
                If SchedulePrintDocument.HeaderCenter = String.Empty Then _
                   SchedulePrintDocument.HeaderCenter = SchedulePrintDocument.DocumentName

                SchedulePrintDocument.HeaderRight = .GetValue("Schedule.PrintRightHeader")
                SchedulePrintDocument.FooterLeft = .GetValue("Schedule.PrintLeftFooter")
                SchedulePrintDocument.FooterCenter = .GetValue("Schedule.PrintCenterFooter")
                SchedulePrintDocument.FooterRight = .GetValue("Schedule.PrintRightFooter")

                ' GrayShading follows the "Schedule.PrintUsingColor" preference. IIf returns an
                ' Object that is converted to Boolean here, so only the exact string "TRUE" gives
                ' True.
                SchedulePrintDocument.GrayShading = IIf(.GetValue("Schedule.PrintUsingColor") = "TRUE", True, False)
                SchedulePrintDocument.ShowDateHeader = IIf(.GetValue("Schedule.PrintHeader") = "TRUE", True, False)


                ' The print document renders this control's own schedule, so it prints whatever
                ' view and date range Schedule1 currently has.
                SchedulePrintDocument.Schedule = Me.Schedule1

                ' These layout choices are fixed here and are not read from preferences.
                SchedulePrintDocument.DayViewPrintMode = Janus.Windows.Schedule.DayViewPrintMode.PlusNextDay
                SchedulePrintDocument.LayoutPages = Janus.Windows.Schedule.LayoutPages.AllPages

                ' Margins are in hundredths of an inch, so 50 on each side gives half-inch
                ' margins.
                SchedulePrintDocument.DefaultPageSettings.Margins = New Drawing.Printing.Margins(50, 50, 50, 50)

            End With


        Catch ex As Exception
            ' Failures outside the font block, such as a preference lookup throwing, end the
            ' method early. Settings after the failing line are not applied.
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferencesPrint")
        End Try


        End Sub

    ''' <summary>
    ''' Event-handler signature; the sender and event arguments are not read. The task grid, its
    ''' preferences and the current database are handed to the shared GridEx print preview routine.
    ''' </summary>
    Private Sub GridExPrintPreview(sender As Object, e As System.EventArgs)

        Try
            Gallanex.Common.GridEx.GridExFunctions.PrintPreview(Me.HostApplication, Me.GridExTaskList, Me.PreferencesCVP, Me.HostFramework.CurrentDatabase)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub

#End Region

#Region " Actions "

#Region "Activity Types "

    Private Sub CustomActivityAdded(ByVal activityType As Act.Framework.Activities.ActivityType)


    End Sub
    Private Sub CustomActivityChanged(ByVal activityType As Act.Framework.Activities.ActivityType, ByVal origName As String)


    End Sub

    Private Sub CustomActivityRemoved(ByVal activityType As Act.Framework.Activities.ActivityType)


    End Sub

#End Region

#Region "Activity Priority "

    Private Sub ActivityPriorityUpdated()

    End Sub

#End Region

#Region "Invitations "

    ''' <summary>
    ''' When the always-accept preference is on, every related instance of the activity gets its
    ''' invitation status reset to None. Host application handlers are detached while these updates
    ''' run, so this control's handlers are not attached during the writes.
    ''' </summary>
    Private Sub InvitationAlwaysAccept(ActivityId As System.Guid)
        Try


            ' With the preference off or unset, the method does nothing.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE" Then

                ' AllRelatedInstances is used so every occurrence of a recurring activity is
                ' covered, not just the one that raised the event.
                Dim objActivityList As ActivityList = Gallanex.Common.Classes.Activities.GetActivityListByGuid(HostFramework, ActivityId, Act.Framework.Activities.FirstInstanceRestriction.AllRelatedInstances)
                Me.RemoveHostAppplicationHandlers()
                Try

                For Each objActivity As Activity In objActivityList
                    ' Only instances whose status actually differs are written, so an activity
                    ' already at None causes no Update calls.
                    If objActivity.InvitationStatus <> Act.Framework.Activities.ActivityInvitationStatus.None Then
                        objActivity.InvitationStatus = Act.Framework.Activities.ActivityInvitationStatus.None
                        objActivity.Update()
                    End If
                Next
                Finally
                    ' Finally reattaches the handlers even if an Update throws, so the control
                    ' keeps receiving host events afterwards.
                    Me.AddHostAppplicationHandlers()
                End Try

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "InvitationAlwaysAccept")
        End Try

    End Sub

#End Region

#Region "Activity Calendar Event Handlers"

    ''' <summary>
    ''' Runs after the host reports an updated activity. The order is invitation reset, extended
    ''' fields, then project tracking and totals when a project entity manager is present. The
    ''' schedule is then patched or fully refreshed.
    ''' </summary>
    Private Sub ActivityUpdateComplete(ByVal Activity As Act.Framework.Activities.IActivity)

        Try
            'Always Accept
            InvitationAlwaysAccept(Activity.ActivityId)
            'Gallanex Activities
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, Activity)

            'Gallanex Activity into Projects
            If Not Me.EntityManagerProject Is Nothing Then
                ' Tracking into a project happens only when CanTrackActivity accepts the activity
                ' type against odsTypesProjects. Project totals are updated either way.
                If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(HostFramework, Activity.Type, Me.odsTypesProjects) Then _
                            Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, HostFramework, Me.EntityDataMode, Activity, Me.EntityManagerProject, Me.PreferencesDIT)

                'Name of Project
                Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, Activity)
            End If

            ' And (not AndAlso) means GetUsers runs even for recurring activities. A one-off
            ' activity with exactly one user gets its appointment replaced. A weekly activity, or
            ' a one-off shared by two users, gets a full calendar refresh.
            If Activity.RecurPeriod = Act.Framework.Activities.ActivityRecurPeriod.None And Gallanex.Common.Classes.Activities.GetUsers(HostFramework, Activity).Count = 1 Then
                ' The activity is reloaded by GUID, so the schedule is drawn from the stored
                ' record rather than the event argument.
                Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.FirstInstance, True)
                ' The existing appointment is removed before the reloaded one is added, replacing
                ' it in place.
                Me.RemoveActivityFromSchedule(Activity)
                Me.AddActivityToSchedule(Activity)
            Else
                Me.RefreshCalendar()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the last instance for the deleted key, so project totals can be recalculated from it,
    ''' then refreshes the whole calendar.
    ''' </summary>
    Private Sub ActivityDeleteComplete(ByVal activityKey As Guid, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal isRecurring As Boolean)
        Try

            Dim deletedActivity As Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, activityKey, Act.Framework.Activities.FirstInstanceRestriction.LastInstance, True)

            'Name of Project
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, deletedActivity)

            Me.RefreshCalendar()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the host creates an activity. It reloads the activity by GUID, updates extended
    ''' fields, project tracking and totals, and resets invitations. In resource-column mode it may
    ''' assign a resource, and it finally redraws the schedule.
    ''' </summary>
    Private Sub ActivityCreateComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)


        Try

            'Retrieves Activity and Resource
            Dim createdActivity As Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.FirstInstance, True)

            'Gallanex Fields
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, createdActivity)

            'Gallanex Activity into Projects
            If Not Me.EntityManagerProject Is Nothing Then
                ' As in the update handler, tracking into a project needs CanTrackActivity to
                ' accept the type, while totals are always updated.
                If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(HostFramework, createdActivity.Type, Me.odsTypesProjects) Then _
                            Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, HostFramework, Me.EntityDataMode, createdActivity, Me.EntityManagerProject, Me.PreferencesDIT)

                'Name of Project
                Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, createdActivity)
            End If

            'Accept Invitations Automatically
            InvitationAlwaysAccept(createdActivity.ActivityId)


            ' Resource assignment applies only when the calendar view is active. The view name is
            ' compared case-insensitively through ToUpper.
            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName.ToUpper = "Act.UI.ICalendarView".ToUpper Then


                    ' Only "RESOURCE" mode acts. "USER", "TYPE", "PRIORITYNAME" and any other
                    ' value leave the activity's resources unchanged.
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                        Case "USER"
                        Case "RESOURCE"

                            'Without a resource, put the activity into the current owner's column
                            If createdActivity.Resources.Count = 0 Then
                                ' Walks every activity resource defined in the framework and stops
                                ' at the first one that gets assigned.
                                For Each res As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources()
                                    ' With no current owner on the schedule, the first resource
                                    ' returned by GetResources is the one assigned.
                                    If Schedule1.CurrentOwner Is Nothing Then
                                        'We in default
                                        'Create an activity resource collection containing only the current resource (user)
                                        Dim cActivityResourceCollection As New Act.Framework.ActivityResources.ActivityResourceCollection
                                        cActivityResourceCollection.Add(res)

                                        'this to use re required attendance so that we have a meeting and to give all resources
                                        Dim isMeeting As Boolean = False

                                        If isMeeting Then
                                            'Assign the collection to all the activity instances
                                            Dim cActivityList As ActivityList = Gallanex.Common.Classes.Activities.GetActivityListByGuid(HostFramework, createdActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.AllRelatedInstances)
                                            For Each ac As Activity In cActivityList
                                                ac.Resources = cActivityResourceCollection
                                                ac.Update()
                                            Next
                                        Else
                                            'Assign the collection to the default instance
                                            Dim ac As Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, createdActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.AllRelatedInstances, True)
                                            ac.Resources = cActivityResourceCollection
                                            ac.Update()
                                        End If

                                        'Exit the loop of resources.
                                        Exit For
                                    ElseIf Schedule1.CurrentOwner.Key = res.Name Then

                                        'Create an activity resource collection containing only the current resource (user)
                                        Dim cActivityResourceCollection As New Act.Framework.ActivityResources.ActivityResourceCollection
                                        ' Reached when the schedule's current owner key equals
                                        ' this resource's Name. That resource becomes the only one
                                        ' in the collection.
                                        cActivityResourceCollection.Add(res)

                                        'Assign only the default instance the resource column of current user
                                        If Not createdActivity.Resources Is cActivityResourceCollection Then
                                            ' Only the first instance receives the resource. The
                                            ' last argument passes lisOrganzer as it stands.
                                            Dim ac As Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, createdActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.FirstInstance, lisOrganzer)
                                            ac.Resources = cActivityResourceCollection
                                            ac.Update()
                                            Exit For
                                        End If
                                    End If
                                Next


                            End If

                        Case "TYPE"
                        Case "PRIORITYNAME"
                    End Select

                End If
            End If


            'Removes instance of activity and adds to schedule

            If createdActivity.RecurPeriod <> Act.Framework.Activities.ActivityRecurPeriod.None Then
                ' Recurring activities trigger a full refresh so every occurrence appears. A
                ' one-off activity has its single appointment replaced.
                Me.RefreshCalendar()
            Else
                Me.RemoveActivityFromSchedule(createdActivity)
                Me.AddActivityToSchedule(createdActivity)
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateActivityComplete")
        End Try

    End Sub

    ''' <summary>
    ''' After an activity is uncleared, extended fields and project totals are recalculated, then
    ''' the whole calendar is refreshed.
    ''' </summary>
    Private Sub ActivityUnCleared(ByVal cActivity As Act.Framework.Activities.IActivity)
        Try
            'Update Custom SubEntity Activity
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, cActivity)

            'Name of Project
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, cActivity)

            Me.RefreshCalendar()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try

    End Sub

    ''' <summary>
    ''' There is no Try here, so exceptions from these calls reach the caller. A cleared one-off
    ''' activity is removed and comes back only when "Show Cleared Tasks" is "TRUE". Recurring
    ''' activities trigger a full refresh instead.
    ''' </summary>
    Private Sub ActivityCleared(ByVal cActivity As Act.Framework.Activities.IActivity)

        If cActivity.RecurPeriod = Act.Framework.Activities.ActivityRecurPeriod.None Then
            Me.RemoveActivityFromSchedule(cActivity)
            If PreferencesCVP.GetValue("Show Cleared Tasks") = "TRUE" Then _
            Me.AddActivityToSchedule(cActivity)
        Else
            Me.RefreshCalendar()
        End If

    End Sub


    Friend Shared Sub ActivityChanged(ByVal activity As Act.Framework.Activities.IActivity)

    End Sub

#End Region

#Region "Activity Batches "

    ''' <summary>
    ''' Each inserted activity goes through the full creation path, including its own reload and
    ''' redraw. Three recurring activities in one batch therefore cause three calendar refreshes.
    ''' </summary>
    Friend Sub ActivityBatchInsertComplete(ByVal activities As Act.Framework.Activities.IActivity())

        For Each cActivity As Act.Framework.Activities.IActivity In activities
            Me.ActivityCreateComplete(cActivity)
        Next

    End Sub

    ''' <summary>
    ''' A reschedule batch refreshes the whole calendar; the instance keys are not used to patch
    ''' individual appointments.
    ''' </summary>
    Private Sub ActivityBatchRescheduleComplete(ByVal instanceKeys As System.Guid())

        Me.RefreshCalendar()

    End Sub


    ''' <summary>
    ''' A delete batch also refreshes the whole calendar. Unlike the single delete handler, it does
    ''' not recalculate project totals.
    ''' </summary>
    Private Sub ActivityBatchDeleteComplete(ByVal instanceKeys As System.Guid())

        Me.RefreshCalendar()

    End Sub

#End Region

    ''' <summary>
    ''' Refreshes only when the calendar view is active. This comparison is exact and
    ''' case-sensitive, unlike the ToUpper check in the creation handler.
    ''' </summary>
    Private Sub ActivityBroadcastChangeDetected(ByVal activityTransportInfo As Act.Framework.Activities.IActivity)

        Try

            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                    Me.RefreshCalendar()
                Else
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_BroadcastActivityChangeDetected")
        End Try


        End Sub

    'Throws the event.
    Friend Sub RaiseMasterSwitchChanged()
        ' The control is the sender, and the event carries empty arguments.
        RaiseEvent MasterSwitchChanged(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Acts on the first selected appointment only, passing its Tag as the Activity. A Tag of
    ''' another type fails the conversion and is logged under "ClearActivity:Selected".
    ''' </summary>
    Private Sub ClearActivity()
        Try

            ' With nothing selected, there is nothing to clear.
            If Schedule1.SelectedAppointments.Count = 0 Then Exit Sub
                ClearActivity(Schedule1.SelectedAppointments(0).Tag, Schedule1.SelectedAppointments(0))

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearActivity:Selected")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the cleared state. An uncleared activity is cleared through the chosen edit style,
    ''' and a cleared one is uncleared.
    ''' </summary>
    Private Sub ClearActivity(ByVal Activity As Activity, ByVal SelectedSelectedAppointment As Janus.Windows.Schedule.ScheduleAppointment)

        Try

            Dim InvitationAlwaysAccept As Boolean = PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE"

            ' A Nothing activity means the appointment's record could not be found. The user is
            ' warned and nothing changes.
            If Activity Is Nothing Then
                MessageBox.Show("Could not find activity in the database." & ControlChars.Cr & "It may have been removed or cleared.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If Not Activity.IsCleared Then

                ' The edit style starts from the per-type setting in odsTypesEditForms. The two
                ' overrides below take precedence over it.
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.odsTypesEditForms, Activity.TypeName)

                ' The project and activity detail calendar modes force pop-up editing.
                If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ProjectDetailCalendar _
                    Or Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ActivityDetailCalendar Then
                    EditStyle = Classes.Activities.EditStyle.Pop_ups
                End If

                ' Holding Ctrl and Alt forces embedded editing. Because this check comes last, it
                ' wins even in the detail calendar modes.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle = Classes.Activities.EditStyle.Embedded
                End If


                ' Private activities can be cleared only by their organizer; anyone else gets an
                ' information message instead.
                If Activity.IsPrivate And Not Activity.IsLoggedUserOrganizer Then
                    MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The calendar delegate grantor for the activity's AccessorActivityId is
                    ' passed along, so the clear is made on behalf of that grantor.
                    Gallanex.Common.Classes.Activities.ClearActivity(HostFramework, Activity, HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.AccessorActivityId), EditStyle)
                End If
            Else
                Gallanex.Common.Classes.Activities.UnClearActivity(Activity)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearActivity")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes through the shared helper, using the current user as delegation grantor. Failures
    ''' are logged rather than shown to the user.
    ''' </summary>
    Private Sub DeleteActivity(ByVal Activity As Activity)

        Try
            Dim cActivityAccessor As Act.Framework.ActivityAccessors.ActivityAccessor = Nothing
            cActivityAccessor = HostFramework.CalendarDelegates.UserAsDelegationGrantor()
            Gallanex.Common.Classes.Activities.DeleteActivity(HostFramework, Activity, cActivityAccessor, True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DeleteActivity")
        End Try


    End Sub

#End Region

#Region " Button Click"




#End Region

End Class
