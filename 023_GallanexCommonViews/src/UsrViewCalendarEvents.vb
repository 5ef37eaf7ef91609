' Converts one activity into calendar display items: an appointment for the main schedule, a
' matching one for the day-view schedule and a timeline item, each holding the activity in its
' Tag. Control runs from a duplicate filter, through a visible-range check, to building text,
' description, owners, color-rule values and icon fields, and then adding the items. The method
' reads many form-level fields set elsewhere, such as the visible date range, display options,
' entity managers and preference stores, so these must be ready before it runs. The AryActivityIDs
' list persists between calls and is how repeated instances of one activity are detected.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine

Partial Public Class UsrViewCalendar
Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Called once per activity. lAddActivity decides whether items join the collections. In the
    ''' multi-owner route, items are still built and may be passed to AddOwner even when
    ''' lAddActivity is False.
    ''' </summary>
    Private Sub AddActivityToSchedule(ByVal CurrentActivity As Activities.Activity)
        Try
            Dim lAddActivity As Boolean = True

            ' The duplicate filter applies only to non-recurring activities when invitations are
            ' shown. Recurring activities, and every activity when lShowInvitations is off, keep
            ' lAddActivity True.
            If CurrentActivity.RecurPeriod = ActivityRecurPeriod.None Then
                If lShowInvitations Then

                    ' Only the organizer's copy or the logged-in user's copy passes; other
                    ' attendees' instances are dropped.
                    If CurrentActivity.IsOrganizersInstance Or CurrentActivity.IsLoggedUsersInstance Then
                        ' IndexOf returns -1 for an unseen id, so the first instance registers the
                        ' id and any later instance with the same id is skipped. Example:
                        ' organizer and user copies sharing one id both reach here; the second
                        ' finds the id and sets lAddActivity False.
                        If AryActivityIDs.IndexOf(CurrentActivity.ActivityId) = -1 Then
                            AryActivityIDs.Add(CurrentActivity.ActivityId)
                        Else
                            lAddActivity = False
                        End If
                    Else
                        lAddActivity = False
                    End If

                End If
            End If


            ' In multi-owner schedules with one column per user, filtered duplicates are still
            ' built so owner columns can receive them, but they skip the collection Add below.
            ' Both sides of Or are always evaluated, so the preference is read on every call.
            If lAddActivity = True Or (Schedule1.MultiOwner = True And PreferencesCVP.GetValue("Calendar.MultipleColumns") = "USER") Then
                ' Overlap test with inclusive bounds: an activity ending exactly at
                ' VisibleStartDate or starting exactly at VisibleEndDate counts as visible.
                ' Example: an activity from Sunday 23:00 to Monday 01:00 against a range starting
                ' Monday 00:00 ends after the start, so it passes.
                If CurrentActivity.OccurEndTime >= VisibleStartDate And CurrentActivity.OccurTime <= VisibleEndDate Then

                    Dim sai As ScheduleAppointment = Nothing
                    Dim daysa As ScheduleAppointment = Nothing

                    Dim ti As TimeLineItem = Nothing

                    ' Separate appointment objects are needed because one object goes into each
                    ' schedule; both start with the activity's occurrence times.
                    sai = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    daysa = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)

                    If CurrentActivity.IsTimeless = True Then
                        Try
                            ' Only the main appointment's end is adjusted; the day-view
                            ' appointment and timeline item keep OccurEndTime. '1 day' collapses
                            ' the end onto the start, while 2 to 5 days end at midnight of the
                            ' start date plus that many days, so a Monday start with '3 days' ends
                            ' Thursday 00:00. Other Duration text leaves the end unchanged, and
                            ' errors here are ignored.
                            If CurrentActivity.Duration = "1 day" Then
                                sai.EndTime = sai.StartTime
                            ElseIf CurrentActivity.Duration = "2 days" Then
                                sai.EndTime = sai.StartTime.Date.AddDays(2)
                            ElseIf CurrentActivity.Duration = "3 days" Then
                                sai.EndTime = sai.StartTime.Date.AddDays(3)
                            ElseIf CurrentActivity.Duration = "4 days" Then
                                sai.EndTime = sai.StartTime.Date.AddDays(4)
                            ElseIf CurrentActivity.Duration = "5 days" Then
                                sai.EndTime = sai.StartTime.Date.AddDays(5)
                            End If
                        Catch ex As Exception

                        End Try

                    End If

                    ' The timeline item uses the raw occurrence span, unaffected by the duration
                    ' adjustment above.
                    ti = New TimeLineItem(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)

                    ' Hiding applies to the two schedule appointments only; the timeline item
                    ' stays visible. The preference must equal exactly 'TRUE'.
                    If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = "TRUE" And CurrentActivity.IsTimeless = True Then
                        sai.Visible = False
                        daysa.Visible = False

                    End If

                    ' Timeless activities become all-day entries in all three views.
                    sai.AllDayEvent = CurrentActivity.IsTimeless
                    daysa.AllDayEvent = CurrentActivity.IsTimeless

                    ti.AllDayEvent = CurrentActivity.IsTimeless
                    sai.AllDayEvent = CurrentActivity.IsTimeless
                    daysa.AllDayEvent = CurrentActivity.IsTimeless

                    ' Only the timeline item gets a Key, the activity id as text.
                    ti.Key = CurrentActivity.ActivityId.ToString
                    Dim lPrjMembers As Classes.CustomSubEntityGallanex = Nothing

                    Dim lsManagedEntityName As String = "EntityManagerProject"


                    ' Without a project entity manager, lPrjMembers stays Nothing, and the text
                    ' builders and timeline group fields below receive it as is.
                    If EntityManagerProject IsNot Nothing Then
                        lPrjMembers = Classes.CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, CurrentActivity.ActivityId, EntityManagerProject)
                    End If
                    ' Related groups, companies, contacts and opportunities are fetched once here
                    ' and reused by the text, description and color-rule value builders.
                    Dim lGroupList As Groups.GroupList = CurrentActivity.GetGroups
                    Dim lCompanyList As Companies.CompanyList = CurrentActivity.GetCompanies
                    Dim lContactList As ContactList = Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, CurrentActivity.ActivityContacts, False)
                    Dim lOpportunityList As Opportunities.OpportunityList = Classes.Activities.GetOpportunities(HostFramework, CurrentActivity)

                    Try
                        ' Text is skipped only when icon-and-text hiding is on and the main
                        ' schedule is in month view; every other combination builds it.
                        If Not lHideIconAndText Or Not Schedule1.View = ScheduleView.MonthView Then
                            ' A private activity seen by someone other than its organizer shows
                            ' only the scheduled-for name and ' Private', hiding its content.
                            If CurrentActivity.IsPrivate = True And CurrentActivity.IsLoggedUserOrganizer = False Then
                                sai.Text = CurrentActivity.ScheduledFor & " Private"
                                daysa.Text = CurrentActivity.ScheduledFor & " Private"
                            Else
                                sai.Text = GetAppointmentText(CurrentActivity, sai, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, lFieldLabel, lFieldLabelLength, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, True, HourFormat, lContactList, lCompanyList, lGroupList, lOpportunityList, lPrjMembers)

                            End If

                            ' After trimming, the main text becomes the single source for the day
                            ' view and timeline, so the day-view text set in the private branch is
                            ' replaced here too.
                            sai.Text = sai.Text.ToString.Trim

                            daysa.Text = sai.Text


                            ti.Text = sai.Text

                        End If

                    Catch ex As Exception
                        ' A failure while building text is logged under its own tag, and the
                        ' method carries on with the description and remaining fields.
                        LogError.Write(ex, "AddActivityToSchedule:Text")

                    End Try

                    ' Description is left empty only when both schedules are in month view with
                    ' one field per line; this branch also skips the [P] and [B] prefixes below.
                    If Schedule1.View = ScheduleView.MonthView And lEachFieldOnItsOwnLine = True And ScheduleDayView.View = ScheduleView.MonthView Then
                        sai.Description = ""
                        daysa.Description = ""

                    Else

                        Try

                            Dim lsDescription As String = String.Empty
                            ' Private activities of other organizers get no description, matching
                            ' the masked text.
                            If CurrentActivity.IsPrivate = True And CurrentActivity.IsLoggedUserOrganizer = False Then
                                lsDescription = ""
                            Else
                                lsDescription = GetAppointmentDescription(CurrentActivity, sai, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, lFieldLabel, lFieldLabelLength, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, HourFormat, lContactList, lCompanyList, lGroupList, lOpportunityList, lPrjMembers)
                            End If

                            ' With one field per line the description stays separate. Otherwise it
                            ' is appended to the main text after a space and the Description
                            ' fields are emptied; the timeline text does not receive the appended
                            ' description.
                            If lEachFieldOnItsOwnLine Then
                                sai.Description = lsDescription
                                daysa.Description = lsDescription

                            Else
                                Try
                                    sai.Text = sai.Text.ToString.Trim & " " & lsDescription
                                    daysa.Text = sai.Text

                                    sai.Description = ""
                                    daysa.Description = ""
                                Catch ex As Exception

                                End Try

                            End If

                            ' The [P] prefix applies to any private activity, including the
                            ' organizer's own. The banner prefix is added after it, so a private
                            ' banner activity reads '[B] [P] ...'.
                            If CurrentActivity.IsPrivate = True Then
                                sai.Text = "[P] " & sai.Text
                                daysa.Text = "[P] " & daysa.Text

                                ti.Text = "[P] " & ti.Text
                            End If

                            If CurrentActivity.UseAllDayBanner = True Then
                                sai.Text = "[B] " & sai.Text
                                daysa.Text = "[B] " & daysa.Text

                                ti.Text = "[B] " & ti.Text

                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    ' Every item's Tag holds the activity, so later code reading an item can reach
                    ' its activity.
                    sai.Tag = CurrentActivity
                    daysa.Tag = CurrentActivity
                    ti.Tag = CurrentActivity

                    ' Items built only through the multi-owner route are not added here. The
                    ' timeline may be absent, so its add is guarded.
                    If lAddActivity = True Then
                        Schedule1.Appointments.Add(sai)
                        ScheduleDayView.Appointments.Add(daysa)
                        If Timeline IsNot Nothing Then
                            Timeline.Items.Add(ti)
                        End If

                    End If

                    Dim lAddActivityResource As Boolean = True
                    ' Week and month views use owner columns only when the monthly
                    ' multiple-columns preference is 'TRUE'; any other view always uses owners.
                    If Schedule1.View = ScheduleView.WeekView Or Schedule1.View = ScheduleView.MonthView Then
                        If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                            lAddActivityResource = True
                        Else
                            lAddActivityResource = False
                        End If
                    Else
                        lAddActivityResource = True

                    End If

                    If lAddActivityResource = False Then
                        ' Both owners are cleared here. The day-view pass below runs afterwards
                        ' and may hand daysa to AddOwner, so this order must be kept.
                        sai.Owner = Nothing
                        daysa.Owner = Nothing


                    Else


                        ' AddOwner receives the main appointment and the timeline item; the
                        ' day-view pass may call it again with the same timeline item.
                        AddOwner(CurrentActivity, sai, ti)

                    End If

                    Dim lAddActivityResourceDay As Boolean = True

                    ' The same rule is evaluated against the day-view schedule's own view, which
                    ' can differ from the main schedule's.
                    If ScheduleDayView.View = ScheduleView.WeekView Or ScheduleDayView.View = ScheduleView.MonthView Then
                        If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                            lAddActivityResourceDay = True
                        Else
                            lAddActivityResourceDay = False
                        End If
                    Else
                        lAddActivityResourceDay = True

                    End If

                    ' This pass clears sai.Owner only when the main view's own setting already did,
                    ' so the main appointment keeps any owner the earlier pass set.
                    If lAddActivityResourceDay = False Then
                        If lAddActivityResource = False Then sai.Owner = Nothing
                        daysa.Owner = Nothing

                    Else

                        AddOwner(CurrentActivity, daysa, ti)

                    End If


                    ' For each enabled color rule whose column's DataMember is a field of the main
                    ' schedule, the activity's value for that field is computed and stored on all
                    ' three items, so the format conditions have a value to test. Rules that are
                    ' disabled, have no column or name a field the schedule lacks are skipped.
                    If Not AryColorRules Is Nothing Then
                        For Each ColorRule As GridExFunctions.myGridEXFormatCondition In AryColorRules

                            If ColorRule.Enabled = True Then

                                If ColorRule.Column IsNot Nothing Then
                                    Dim sColumnDataMember As String = ColorRule.Column.DataMember.ToString

                                    If Schedule1.Fields.Contains(sColumnDataMember) Then
                                        Dim lsValue As String = String.Empty
                                        lsValue = Classes.Activities.GetValue(HostApplication, HostFramework, EntityManagerExtended, EntityManagerRelation, EntityManagerProject, sColumnDataMember, CurrentActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFTextBox, HourFormat, lContactList, lCompanyList, lGroupList, lOpportunityList, lPrjMembers)


                                        sai.SetValue(sColumnDataMember, lsValue)
                                        daysa.SetValue(sColumnDataMember, lsValue)
                                        ti.SetValue(sColumnDataMember, lsValue)


                                    End If
                                End If

                            End If
                        Next

                    End If

                    ' The schedule appointments use plain field names, while the timeline below
                    ' uses names prefixed with 'ACTIVITY '.
                    sai.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)
                    daysa.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)

                    sai.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)
                    daysa.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)


                    sai.SetValue("ScheduledFor", CurrentActivity.ScheduledFor)
                    daysa.SetValue("ScheduledFor", CurrentActivity.ScheduledFor)


                    Dim bProjectAssociated As Boolean = False


                    ti.SetValue("ACTIVITY Scheduled With", CurrentActivity.ScheduledWith)
                    ti.SetValue("ACTIVITY Scheduled For", CurrentActivity.ScheduledFor)

                    ti.SetValue("ACTIVITY Associated With", CurrentActivity.AssociatedWith)
                    ti.SetValue("ACTIVITY Priority", CurrentActivity.PriorityName)
                    ti.SetValue("ACTIVITY Type", CurrentActivity.TypeName)
                    ti.SetValue("ACTIVITY Regarding", CurrentActivity.Regarding)

                    Try
                        ' Only the first resource's name reaches the timeline; errors while
                        ' reading resources are ignored.
                        If CurrentActivity.Resources.Count > 0 Then
                            ti.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)

                        End If
                    Catch ex As Exception

                    End Try
                    ' The switch is stored per database, keyed by the current database name plus
                    ' '.ActivityTracking.Switch'. When it is on and the activity belongs to a
                    ' project, up to four grouping fields named by the Group1 to Group4
                    ' preferences are copied from the project record to the timeline item.
                    If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then

                        If EntityManagerProject IsNot Nothing Then

                            If lPrjMembers IsNot Nothing Then
                                ' The field name is the managed entity's name, a space and the
                                ' preference value. The descriptor lookup resolves it, and a
                                ' missing descriptor or a Nothing value leaves the field unset.
                                Dim lsFieldname As String = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1")
                                Dim lsValue As String = String.Empty
                                If lsFieldname <> String.Empty Then
                                    Dim Field1 As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(lsFieldname, EntityManagerProject)
                                    If Field1 IsNot Nothing Then
                                        lsValue = Field1.GetValue(lPrjMembers)
                                        If lsValue IsNot Nothing Then
                                            ti.SetValue(lsFieldname, lsValue.ToString)
                                        End If
                                    End If
                                End If
                                ' Groups 2 to 4 repeat the same lookup with their own preference
                                ' keys, and each sets its field independently.
                                lsFieldname = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group2")


                                If lsFieldname <> String.Empty Then

                                    Dim Field1 As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(lsFieldname, EntityManagerProject)
                                    If Field1 IsNot Nothing Then
                                        lsValue = Field1.GetValue(lPrjMembers)
                                        If lsValue IsNot Nothing Then
                                            ti.SetValue(lsFieldname, lsValue.ToString)
                                        End If
                                    End If
                                End If

                                lsFieldname = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group3")


                                If lsFieldname <> String.Empty Then

                                    Dim Field1 As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(lsFieldname, EntityManagerProject)
                                    If Field1 IsNot Nothing Then
                                        lsValue = Field1.GetValue(lPrjMembers)
                                        If lsValue IsNot Nothing Then
                                            ti.SetValue(lsFieldname, lsValue.ToString)
                                        End If
                                    End If
                                End If


                                lsFieldname = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group4")


                                If lsFieldname <> String.Empty Then

                                    Dim Field1 As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(lsFieldname, EntityManagerProject)
                                    If Field1 IsNot Nothing Then
                                        lsValue = Field1.GetValue(lPrjMembers)
                                        If lsValue IsNot Nothing Then
                                            ti.SetValue(lsFieldname, lsValue.ToString)
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                    ' Icon fields follow the same hide rule as the text.
                    If Not lHideIconAndText Or Not Schedule1.View = ScheduleView.MonthView Then
                        sai.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        daysa.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        ti.SetValue("ico_TypeName", CurrentActivity.TypeName)


                        If lInvitationStatus = True Then
                            ' Invitation colors are worked out only when others take part and the
                            ' activity has more than one contact.
                            If Not CurrentActivity.IsLoggedUserOnlyParticipant And CurrentActivity.ContactCount > 1 Then
                                Dim lActivityList As Activities.ActivityList
                                lActivityList = Nothing

                                ' Fetches every instance with this activity's id from the start
                                ' date through the day after the end date, ignoring series
                                ' instances; each attendee's copy is a separate instance.
                                lActivityList = Classes.Activities.GetActivityListByGuid(HostFramework, CurrentActivity.ActivityId, FirstInstanceRestriction.IgnoreSeriesInstances, CurrentActivity.StartTime.Date, CurrentActivity.EndTime.Date.AddDays(1))

                                ' lCount counts all instances but one. With a single instance
                                ' there is nothing to compare, so the block below is skipped.
                                Dim lCount As Integer = lActivityList.Count - 1

                                If lActivityList.Count > 1 Then

                                    Dim lOwnerCount As Integer = 0
                                    Dim lDeclineCount As Integer = 0
                                    Dim lNoReplyCount As Integer = 0
                                    Dim lAcceptedCount As Integer = 0

                                    Dim lYellow As Boolean = False
                                    Dim lGreen As Boolean = False
                                    Dim lRed As Boolean = False
                                    Dim lOrganizer As Boolean = False
                                    Dim lDeclined As Boolean = False

                                    For Each lActivity As Activities.Activity In lActivityList
                                        ' Statuses other than these four are not counted in any
                                        ' total.
                                        Select Case lActivity.InvitationStatus
                                            Case ActivityInvitationStatus.None
                                                lOwnerCount += 1
                                            Case ActivityInvitationStatus.Declined
                                                lDeclineCount += 1
                                            Case ActivityInvitationStatus.NoResponse
                                                lNoReplyCount += 1
                                            Case ActivityInvitationStatus.Accepted
                                                lAcceptedCount += 1
                                        End Select

                                    Next
                                    ' One None instance is removed from the owner count, so
                                    ' lOwnerCount, like lCount, excludes one instance. With no
                                    ' None instance it becomes -1.
                                    lOwnerCount -= 1

                                    ' Tests run in order and the first match wins. Example:
                                    ' instances None, None, Declined, Accepted give lCount 3,
                                    ' owner 1, declined 1 and accepted 1; Green and Yellow fail,
                                    ' GreenYellow fails on the decline, so GreenRed is set.
                                    ' Instances None, Declined, NoResponse give lCount 2, which
                                    ' equals declined plus no reply, so Red. Any mix that matches
                                    ' no test falls to Yellow.
                                    If lCount = lOwnerCount Then
                                        sai.SetValue("ico_Invitation", "Green")
                                        daysa.SetValue("ico_Invitation", "Green")
                                        ti.SetValue("ico_Invitation", "Green")
                                    ElseIf lCount = lAcceptedCount Then
                                        sai.SetValue("ico_Invitation", "Yellow")
                                        daysa.SetValue("ico_Invitation", "Yellow")
                                        ti.SetValue("ico_Invitation", "Yellow")
                                    ElseIf lOwnerCount > 0 And lDeclineCount = 0 And lNoReplyCount = 0 Then
                                        sai.SetValue("ico_Invitation", "GreenYellow")
                                        daysa.SetValue("ico_Invitation", "GreenYellow")
                                        ti.SetValue("ico_Invitation", "GreenYellow")
                                    ElseIf lOwnerCount > 0 And (lDeclineCount <> 0 Or lNoReplyCount <> 0) Then
                                        sai.SetValue("ico_Invitation", "GreenRed")
                                        daysa.SetValue("ico_Invitation", "GreenRed")
                                        ti.SetValue("ico_Invitation", "GreenRed")

                                    ElseIf lAcceptedCount > 0 And (lDeclineCount <> 0 Or lNoReplyCount <> 0) Then

                                        sai.SetValue("ico_Invitation", "YellowRed")
                                        daysa.SetValue("ico_Invitation", "YellowRed")
                                        ti.SetValue("ico_Invitation", "YellowRed")
                                    ElseIf lCount = (lDeclineCount + lNoReplyCount) Then

                                        sai.SetValue("ico_Invitation", "Red")
                                        daysa.SetValue("ico_Invitation", "Red")
                                        ti.SetValue("ico_Invitation", "Red")
                                    Else


                                        sai.SetValue("ico_Invitation", "Yellow")
                                        daysa.SetValue("ico_Invitation", "Yellow")
                                        ti.SetValue("ico_Invitation", "Yellow")

                                    End If

                                End If
                            End If

                        End If

                        If lShowSecondaryIcons = True Then
                            Dim lDetails As String = CurrentActivity.Details
                            ' An activity counts as recurring when it has the recurring-event flag
                            ' or a positive recurrence count.
                            sai.SetValue("ico_IsRecurringEvent", (CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0))
                            ' ico_hasDetails stores the details converted to plain text, not a
                            ' boolean; the timeline copies the stored value from the main
                            ' appointment.
                            lDetails = Classes.RTF.ConvertMEMOtoASC(lDetails, RTFTextBox)

                            sai.SetValue("ico_hasDetails", lDetails)
                            sai.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            sai.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)


                            daysa.SetValue("ico_IsRecurringEvent", (CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0))
                            daysa.SetValue("ico_hasDetails", lDetails)
                            daysa.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            daysa.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)

                            ti.SetValue("ico_IsRecurringEvent", (CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0))
                            ti.SetValue("ico_hasDetails", sai.GetValue("ico_hasDetails"))
                            ti.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            ti.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)


                        End If

                        ' isCleared is stored as the strings 'TRUE' or 'FALSE', unlike the boolean
                        ' icon fields.
                        sai.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        daysa.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        ti.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))

                        ' This is True when the applied series id differs from its type's default
                        ' value.
                        sai.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)
                        daysa.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)
                        ti.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)


                        ' The project totals icon is only ever set to True. That happens only when
                        ' a project manager is available, project sub-entities are in use and the
                        ' activity is attached to a project.
                        If lProjectManagerAvailable Then

                            If lProjectSubEntity Then

                                If Classes.CustomSubEntityRelations.isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, CurrentActivity, EntityManagerProject, EntityManagerRelation) Then
                                    sai.SetValue("ico_ProjectTotals", True)
                                    daysa.SetValue("ico_ProjectTotals", True)
                                    ti.SetValue("ico_ProjectTotals", True)

                                End If
                            End If
                        End If
                    End If

                Else
                    ' An activity outside the visible range still gets a bare appointment carrying
                    ' only its times and Tag, in both schedules but not in the timeline, when
                    ' lAddActivity is True.
                    Dim sai As ScheduleAppointment = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    Dim Daysai As ScheduleAppointment = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)

                    ' Tag is set even on these bare items, so code reading them can still reach
                    ' the activity.
                    sai.Tag = CurrentActivity
                    Daysai.Tag = CurrentActivity

                    If lAddActivity = True Then
                        Schedule1.Appointments.Add(sai)
                        ScheduleDayView.Appointments.Add(Daysai)
                    End If


                End If
            Else


            End If
        Catch ex As Exception
            ' Any failure is logged under the method name and swallowed; items added to a
            ' collection before the failure remain there.
            LogError.Write(ex, "AddActivityToSchedule")
        End Try
    End Sub



End Class
