' Turns one Act activity into calendar entries: an appointment for Schedule1, a second appointment
' for ScheduleDayView and an item for the timeline control. The method first decides whether the
' activity is shown. It keeps only the organiser's or logged user's instance of a non-recurring
' invitation, and only the first such instance per activity ID, using the AryActivityIDs list
' shared across calls. It then tests the activity against the visible date range. For an activity
' in range it fills text, description, owner column, colour-rule field values, project fields and
' icon values from the activity and the control's preference fields, and in resource-column mode
' it clones the entry for each extra resource once every value is set. An activity outside the
' range still gets a bare appointment carrying only its times and Tag.
Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.ActivityTypes
Imports Gallanex.UI.Designer.v5.Dialogs
Imports Act.Framework.Criteria
Imports Janus.Windows.UI
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.ACTCalculations
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.GallanexSearchEngine
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.UI.Designer.v5.Dialogs.Tools
Imports Gallanex.Common.Classes.CustomFieldByRelation
Imports Act.Framework.Resources
Imports Act.Framework.ActivityResources
Imports Act.Framework.CustomEntities
Imports Act.Framework.Entities
Imports Act.Framework.EntitySearches


Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Called once per activity. The appointments and timeline item are only added inside the
    ''' method, so each call adds zero, one or, in resource mode, several entries. Any exception is
    ''' logged at the end, and whatever was already added stays in the controls.
    ''' </summary>
    Private Sub AddActivityToSchedule(ByVal CurrentActivity As Activity)
        Try
            ' Show both the Act user and the associated user
            'For Month and Week View - Make upto 31 columns, one for each of the users revieved
            'ie if CurrentActivity.IsOrganizersInstance = true for particular user then add to column AccessorName

            'RC-INC0018319 - Client not seeing all activites that Accessor_Name Execuive IS the
            'Organiser for add them into the column even when preference tells me to hide the organisers instance

            Dim lAcitivityShouldBeShown As Boolean = True
            'Stop a user's activities appearing in all calendars that can see them - look for only their instance else ignore because some other user will have sent it
            If CurrentActivity.RecurPeriod = 0 AndAlso lShowInvitations Then ' and if an invitaion dont show simply show only the current parent invitation
                ' Or evaluates both properties. An instance that is neither the organiser's nor
                ' the logged user's is dropped, because another user's copy of the same invitation
                ' stands for it.
                If CurrentActivity.IsOrganizersInstance Or CurrentActivity.IsLoggedUsersInstance Then
                    ' AryActivityIDs is a field, so IDs stay in it across calls; nothing in this
                    ' method removes them. If a second instance with the same ActivityId arrives,
                    ' for example the invitee's copy after the organiser's, that instance is not
                    ' shown.
                    If AryActivityIDs.IndexOf(CurrentActivity.ActivityId) = -1 Then
                        AryActivityIDs.Add(CurrentActivity.ActivityId)
                    Else
                        ' A duplicate is only marked here, not rejected outright, so the USER
                        ' column test below can still let it through.
                        lAcitivityShouldBeShown = False
                    End If

                Else
                    ' The flag starts as True, so recurring activities and calls made while
                    ' lShowInvitations is off skip this filter entirely.
                    lAcitivityShouldBeShown = False
                End If
            End If

            ' An activity hidden by the filter still passes when Schedule1 has multiple owners and
            ' the column preference is exactly "USER". Such an activity is built below but is only
            ' added to the controls if it is out of range, through the Else branch.
            If lAcitivityShouldBeShown = True Or ((Schedule1.MultiOwner = True) And (PreferencesCVP.GetValue("Calendar.MultipleColumns") = "USER")) Then
                ' This is an overlap test, not a containment test. With a visible range of 1 to 7
                ' March, an activity running from 28 February 23:00 to 1 March 01:00 passes,
                ' because its end is after the range start and its start is before the range end.
                If CurrentActivity.OccurEndTime >= VisibleStartDate And CurrentActivity.OccurTime <= VisibleEndDate Then

                    ' Create a new appointment
                    Dim CurrentAppointment As Janus.Windows.Schedule.ScheduleAppointment = Nothing
                    ' Each view needs a new one
                    Dim CurrentAppointmentDAY As Janus.Windows.Schedule.ScheduleAppointment = Nothing
                    ' The timeline item is declared here but created only after the timeless
                    ' end-time adjustment, so it keeps the activity's own OccurEndTime.
                    Dim CurrentTimelineItem As Janus.Windows.TimeLine.TimeLineItem = Nothing

                    ' Both appointments start from the activity's occurrence times. Only
                    ' CurrentAppointment is reshaped for timeless activities below.
                    CurrentAppointment = New Janus.Windows.Schedule.ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    ' Each view needs a new one
                    CurrentAppointmentDAY = New Janus.Windows.Schedule.ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    ' For a timeless activity, the end of the Schedule1 appointment is recomputed
                    ' from the Duration text. Only the exact strings "1 day" to "5 days" are
                    ' matched, and any other text keeps OccurEndTime.
                    If (CurrentActivity.IsTimeless = True) Then
                        ' Any failure while changing EndTime is swallowed, and the appointment
                        ' keeps its original end.
                        Try
                            ' With "1 day" the end equals the start, giving a zero-length all-day
                            ' entry on the start date.
                            If (CurrentActivity.Duration = "1 day") Then
                                CurrentAppointment.EndTime = CurrentAppointment.StartTime
                            ElseIf (CurrentActivity.Duration = "2 days") Then
                                ' The multi-day cases count from midnight of the start date. A
                                ' start of 10 March with "2 days" ends at 12 March 00:00, whatever
                                ' time OccurTime held.
                                CurrentAppointment.EndTime = CurrentAppointment.StartTime.Date.AddDays(2)
                            ElseIf (CurrentActivity.Duration = "3 days") Then
                                ' With "3 days", a start of 10 March ends at 13 March 00:00.
                                CurrentAppointment.EndTime = CurrentAppointment.StartTime.Date.AddDays(3)
                            ElseIf (CurrentActivity.Duration = "4 days") Then
                                ' With "4 days", a start of 10 March ends at 14 March 00:00.
                                CurrentAppointment.EndTime = CurrentAppointment.StartTime.Date.AddDays(4)
                            ElseIf (CurrentActivity.Duration = "5 days") Then
                                ' With "5 days", a start of 10 March ends at 15 March 00:00.
                                ' Longer durations are not matched and keep OccurEndTime.
                                CurrentAppointment.EndTime = CurrentAppointment.StartTime.Date.AddDays(5)
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    ' Create a new Timeline
                    CurrentTimelineItem = New Janus.Windows.TimeLine.TimeLineItem(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    ' Use preferences to hide Timeless Activity
                    If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = "TRUE" And CurrentActivity.IsTimeless = True Then
                        ' The preference is compared to upper-case "TRUE" only. The timeline item
                        ' is not hidden by it, so timeless activities still show there.
                        CurrentAppointment.Visible = False
                        ' The day-view copy is hidden together with the main one, so the two
                        ' schedules agree.
                        CurrentAppointmentDAY.Visible = False
                    End If

                    ' Day Long event
                    CurrentAppointment.AllDayEvent = CurrentActivity.IsTimeless
                    ' Each view needs a new one
                    CurrentAppointmentDAY.AllDayEvent = CurrentActivity.IsTimeless
                    ' The all-day flag marks timeless activities on every surface.
                    CurrentTimelineItem.AllDayEvent = CurrentActivity.IsTimeless
                    ' Day Long event
                    CurrentAppointment.AllDayEvent = CurrentActivity.IsTimeless
                    ' Each view needs a new one
                    CurrentAppointmentDAY.AllDayEvent = CurrentActivity.IsTimeless


                    ' Key
                    CurrentTimelineItem.Key = CurrentActivity.ActivityId.ToString

                    ' EntityProjectId stays Nothing unless a project entity manager exists and a
                    ' project is found. Later steps pass it on or check it before reading project
                    ' fields.
                    Dim EntityProjectId As CustomSubEntityGallanex = Nothing
                    ' Holds the fixed name of the project entity manager.
                    Dim sTypeEntity As String = "EntityManagerProject"
                    ' Ignore if null
                    If EntityManagerProject IsNot Nothing Then

                        ' Looks up, by activity ID and the control's data mode, the project record
                        ' this activity is attached to.
                        EntityProjectId = CustomSubEntityRelations.getProjectActitityIsAttachedTo(Me.HostFramework, Me.EntityDataMode, CurrentActivity.ActivityId, Me.EntityManagerProject)

                    End If

                    'assign the groups and companies variable

                    Dim activityGroupList As GroupList = CurrentActivity.GetGroups
                    ' Groups, companies, contacts and opportunities are fetched once here. The
                    ' same lists are then passed to the text, description and colour-rule value
                    ' lookups below, instead of each of those fetching them again.
                    Dim activityCompanyList As CompanyList = CurrentActivity.GetCompanies()
                    ' The contacts come from the activity's ActivityContacts through the host
                    ' application and framework.
                    Dim ContactListAppt As ContactList = GetCurrentContacts(Me.HostApplication, HostFramework, CurrentActivity.ActivityContacts, False)

                    ' Opportunities linked to the activity are fetched through the shared
                    ' Activities helper.
                    Dim activityOpportunityList As OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(Me.HostFramework, CurrentActivity)
                    ' A failure while building the text is logged and does not stop the method.
                    ' The entry is then added with whatever text it has so far.
                    Try

                        ' Text is built unless the month view is showing with icons and text
                        ' hidden. In that case the appointment text stays empty at this point.
                        If (Me.lHideIconAndText = False) Or (Schedule1.View <> Janus.Windows.Schedule.ScheduleView.MonthCalendar) Then

                            ' A private activity seen by someone other than its organiser shows
                            ' only who it is scheduled for, followed by " Private", and none of
                            ' its fields.
                            If (CurrentActivity.IsPrivate = True) And (CurrentActivity.IsLoggedUserOrganizer = False) Then
                                ' Only the scheduled-for name reaches the text, so the formatters
                                ' below never see a private activity that belongs to another user.
                                CurrentAppointment.Text = CurrentActivity.ScheduledFor & " Private"
                                ' Each view needs a new one
                                CurrentAppointmentDAY.Text = CurrentActivity.ScheduledFor & " Private"
                            Else
                                ' The formatted text is built from the display preference fields
                                ' together with the lists gathered above. The True argument is the
                                ' only flag that differs from the description call further down.
                                CurrentAppointment.Text = GetAppointmentText(CurrentActivity, CurrentAppointment, lProjectSubEntity, Me.sAccessorName, Me.lEachFieldOnItsOwnLine, Me.lFieldLabel, Me.lFieldLabelLength, Me.lCompressBlankFields, Me.sDividerCharacter, Me.lHideMyName, sContactsDisplayType, sContactsDisplayOrder, True, HourFormat, ContactListAppt, activityCompanyList, activityGroupList, activityOpportunityList, EntityProjectId)
                            End If

                            ' The text is trimmed once and then copied, so all three surfaces
                            ' start with the same text.
                            CurrentAppointment.Text = CurrentAppointment.Text.ToString.Trim
                            ' Whichever branch ran above, the day view takes its text from
                            ' CurrentAppointment here.
                            CurrentAppointmentDAY.Text = CurrentAppointment.Text
                            ' The timeline copy is taken now. It does not receive the description
                            ' appended to the appointment text further down.
                            CurrentTimelineItem.Text = CurrentAppointment.Text

                        End If
                    Catch ex As Exception
                        ' The error is logged under a separate tag, so a text failure can be told
                        ' apart from a failure of the whole method.
                        Gallanex.Common.Utilities.LogError.Write(ex, "AddActivityToSchedule:Text")
                    End Try
                    ' Month view with one field per line shows no description. In that case the
                    ' [P] and [B] prefixes below are not added either, because they sit in the
                    ' Else branch.
                    If (Schedule1.View = Janus.Windows.Schedule.ScheduleView.MonthCalendar) And (lEachFieldOnItsOwnLine = True) Then
                        CurrentAppointment.Description = ""
                        ' Each view needs a new one
                        CurrentAppointmentDAY.Description = ""
                    Else
                        ' Errors while building the description or adding prefixes are swallowed,
                        ' so the entry is still added.
                        Try
                            ' The description text starts empty and stays empty for another user's
                            ' private activity.
                            Dim arg As String = String.Empty
                            ' RC-INC0022701 Hide Activity Details of other user when click on Private
                            If (CurrentActivity.IsPrivate = True) And (CurrentActivity.IsLoggedUserOrganizer = False) Then
                                ' Another user's private activity gets an empty description, so
                                ' none of its details are shown.
                                arg = ""
                            Else
                                ' Takes the same display preferences and lists as the text call,
                                ' without the extra flag.
                                arg = GetAppointmentDescription(CurrentActivity, CurrentAppointment, lProjectSubEntity, Me.sAccessorName, Me.lEachFieldOnItsOwnLine, Me.lFieldLabel, Me.lFieldLabelLength, Me.lCompressBlankFields, Me.sDividerCharacter, Me.lHideMyName, sContactsDisplayType, sContactsDisplayOrder, HourFormat, ContactListAppt, activityCompanyList, activityGroupList, activityOpportunityList, EntityProjectId)
                            End If

                            ' One field per line puts the details in Description. Otherwise they
                            ' are appended to Text after a single space, and Description is
                            ' cleared.
                            If (lEachFieldOnItsOwnLine = True) Then
                                ' In this layout the details are kept apart from the title text.
                                CurrentAppointment.Description = arg
                                ' Each view needs a new one
                                CurrentAppointmentDAY.Description = arg
                            Else
                                ' A failure here leaves the text and description as they were
                                ' before the append.
                                Try
                                    ' For example, the text "Call" and the details "Client X" give
                                    ' "Call Client X". The timeline keeps "Call".
                                    CurrentAppointment.Text = CurrentAppointment.Text.ToString.Trim & " " & arg
                                    ' The day view copies the appended text, so both schedules
                                    ' match.
                                    CurrentAppointmentDAY.Text = CurrentAppointment.Text
                                    ' Description is cleared because its content has moved into
                                    ' Text.
                                    CurrentAppointment.Description = ""
                                    ' Each view needs a new one
                                    CurrentAppointmentDAY.Description = ""
                                Catch ex As Exception
                                End Try
                            End If

                            ' The markers are prepended in order, so an activity that is both
                            ' private and uses the all-day banner reads "[B] [P] text".
                            If (CurrentActivity.IsPrivate = True) Then
                                ' The private marker is added for every private activity,
                                ' including the logged user's own.
                                CurrentAppointment.Text = "[P] " & CurrentAppointment.Text
                                ' Each view needs a new one
                                CurrentAppointmentDAY.Text = "[P] " & CurrentAppointmentDAY.Text
                                ' Unlike the description, the markers are also added to the
                                ' timeline text.
                                CurrentTimelineItem.Text = "[P] " & CurrentTimelineItem.Text
                            End If
                            ' The banner marker is applied after the private marker, so it ends up
                            ' first.
                            If (CurrentActivity.UseAllDayBanner = True) Then
                                ' Marks activities that use the all-day banner.
                                CurrentAppointment.Text = "[B] " & CurrentAppointment.Text
                                ' Each view needs a new one
                                CurrentAppointmentDAY.Text = "[B] " & CurrentAppointmentDAY.Text
                                ' The timeline gets the same banner marker.
                                CurrentTimelineItem.Text = "[B] " & CurrentTimelineItem.Text
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' The activity object itself is kept in Tag, so code reading an entry gets the
                    ' activity back without a new lookup.
                    CurrentAppointment.Tag = CurrentActivity
                    ' Each view needs a new one
                    CurrentAppointmentDAY.Tag = CurrentActivity
                    ' The timeline item gets the same Tag, so all three surfaces lead back to the
                    ' one activity.
                    CurrentTimelineItem.Tag = CurrentActivity

                    ' Entries are added before owner, values and icons are set. Those later
                    ' assignments change the same objects, because they are class instances held
                    ' by reference.
                    If lAcitivityShouldBeShown = True Then
                        ' The Schedule1 appointment is added first.
                        Schedule1.Appointments.Add(CurrentAppointment)
                        ' The day-view schedule gets its own appointment object.
                        ScheduleDayView.Appointments.Add(CurrentAppointmentDAY)
                        ' The timeline control may be Nothing, and then only the two schedules
                        ' receive the activity.
                        If Not Timeline Is Nothing Then
                            ' The timeline item is added only when a timeline control exists.
                            Timeline.Items.Add(CurrentTimelineItem)
                        End If
                    End If


                    ' Owner columns are always used outside the work-week and month views. In
                    ' those two views they depend on the monthly preference.
                    Dim lAppointmentOwnerEnabled As Boolean = True
                    ' Set only in resource mode with more than one resource and
                    ' lShowMultipleResources on. The clones are then made at the end.
                    Dim AddResourceClones As Boolean = False
                    ' In the month calendar its showing double impact - so just showing users activities not resources
                    If Schedule1.View = Janus.Windows.Schedule.ScheduleView.WorkWeek Or Schedule1.View = Janus.Windows.Schedule.ScheduleView.MonthCalendar Then

                        ' Only the exact value "TRUE" turns the owner columns on in these views.
                        If (PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE") Then
                            ' The monthly preference allows owner columns in the work-week and
                            ' month views.
                            lAppointmentOwnerEnabled = True
                        Else
                            ' Without it, these views show no owner columns.
                            lAppointmentOwnerEnabled = False
                        End If
                    Else
                        ' Every other view uses owner columns.
                        lAppointmentOwnerEnabled = True
                    End If

                    ' With owners off, both appointments fall into a single shared column. The
                    ' timeline item is not touched.
                    If lAppointmentOwnerEnabled = False Then
                        ' Clearing the owner puts the appointment back into the shared column.
                        CurrentAppointment.Owner = Nothing
                        ' Each view needs a new one
                        CurrentAppointmentDAY.Owner = Nothing
                    Else
                        ' Assign an owner For Column view.
                        Dim calendarMultiColumns As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        ' The preference string picks what each column stands for. An unknown
                        ' value falls to Case Else and gives no owner.
                        Select Case calendarMultiColumns

                            ' "FALSE" gives no columns at all.
                            Case "FALSE"
                                ' The Schedule1 appointment gets no owner.
                                CurrentAppointment.Owner = Nothing

                                ' The day-view appointment gets no owner either.
                                CurrentAppointmentDAY.Owner = Nothing

                            ' User columns. The accessor name set first is replaced just below,
                            ' depending on whose instance this is.
                            Case "USER"

                                ' The accessor name is the starting owner for user columns.
                                CurrentAppointment.Owner = CurrentActivity.AccessorName
                                ' The day view starts with the same owner.
                                CurrentAppointmentDAY.Owner = CurrentActivity.AccessorName

                                ' The timeline stores the column name as a value rather than as
                                ' its key.
                                CurrentTimelineItem.SetValue("ScheduledFor", CurrentActivity.AccessorName)

                                ' The organiser's instance is filed under the person it is
                                ' scheduled for, and every other instance under the user viewing
                                ' it.
                                If (CurrentActivity.IsOrganizersInstance = True) Then
                                    ' The organiser's instance goes to the scheduled-for column.
                                    CurrentAppointment.Owner = CurrentActivity.ScheduledFor
                                    ' The day view uses the same column.
                                    CurrentAppointmentDAY.Owner = CurrentActivity.ScheduledFor
                                    ' The timeline value follows the same rule.
                                    CurrentTimelineItem.SetValue("ScheduledFor", CurrentActivity.ScheduledFor)

                                Else
                                    ' Every other instance goes to the accessor's column.
                                    CurrentAppointment.Owner = CurrentActivity.AccessorName
                                    ' The day view uses the same column.
                                    CurrentAppointmentDAY.Owner = CurrentActivity.AccessorName
                                    ' The timeline value follows the same rule.
                                    CurrentTimelineItem.SetValue("ScheduledFor", CurrentActivity.AccessorName)

                                End If

                            ' Resource columns. Here the timeline Key is replaced by the resource
                            ' name, so it no longer holds the activity ID.
                            Case "RESOURCE"
                                ' The case is chosen by how many resources the activity has.
                                Select Case CurrentActivity.Resources.Count
                                    ' An activity with no resources goes into a column named
                                    ' "(None)".
                                    Case 0
                                        ' The Schedule1 appointment goes into the "(None)" column.
                                        CurrentAppointment.Owner = "(None)"
                                        ' The day view uses the same column.
                                        CurrentAppointmentDAY.Owner = "(None)"
                                        ' The timeline key is "(None)" as well.
                                        CurrentTimelineItem.Key = "(None)"
                                        ' The timeline resource value is "(None)", matching the
                                        ' key.
                                        CurrentTimelineItem.SetValue("ACTIVITY Resources", "(None)")
                                    ' A single resource names the column.
                                    Case 1
                                        ' The resource name becomes the owner.
                                        CurrentAppointment.Owner = CurrentActivity.Resources(0).Name.ToString
                                        ' The day view uses the same owner.
                                        CurrentAppointmentDAY.Owner = CurrentActivity.Resources(0).Name.ToString
                                        ' The timeline key is the resource name.
                                        CurrentTimelineItem.Key = CurrentActivity.Resources(0).Name.ToString
                                        ' The timeline resource value is the resource name.
                                        CurrentTimelineItem.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)
                                    ' With two or more resources, the first one places this entry.
                                    ' For example, resources A, B and C put this entry under A.
                                    Case Else
                                        ' The first resource becomes the owner.
                                        CurrentAppointment.Owner = CurrentActivity.Resources(0).Name.ToString
                                        ' The day view uses the same owner.
                                        CurrentAppointmentDAY.Owner = CurrentActivity.Resources(0).Name.ToString
                                        ' The timeline key is the first resource's name.
                                        CurrentTimelineItem.Key = CurrentActivity.Resources(0).Name.ToString
                                        ' The timeline resource value is the first resource's
                                        ' name.
                                        CurrentTimelineItem.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)

                                        'If lShowMultipleResources is set in the preferences then
                                        'a new schedule appointment is added for each other resource
                                        If lShowMultipleResources = False Then
                                            ' Both branches keep the first resource as owner. They
                                            ' differ only in whether copies are queued for the
                                            ' rest.
                                            CurrentAppointment.Owner = CurrentActivity.Resources(0).Name.ToString
                                            CurrentAppointmentDAY.Owner = CurrentActivity.Resources(0).Name.ToString
                                            ' Without the preference, only the first resource's
                                            ' column shows the activity.
                                            CurrentTimelineItem.Key = CurrentActivity.Resources(0).Name.ToString
                                            CurrentTimelineItem.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)
                                        Else ' TRUE add the first resource and then add every other resource as a new entity
                                            ' The first resource places this entry, and the others
                                            ' get copies later.
                                            CurrentAppointment.Owner = CurrentActivity.Resources(0).Name.ToString
                                            CurrentAppointmentDAY.Owner = CurrentActivity.Resources(0).Name.ToString
                                            ' The copies below replace this key with their own
                                            ' resource names.
                                            CurrentTimelineItem.Key = CurrentActivity.Resources(0).Name.ToString
                                            CurrentTimelineItem.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)

                                            ' The copies for the other resources are added once every value below is set.
                                            AddResourceClones = True
                                        End If
                                End Select
                            ' Type columns use the activity type name both as owner and as
                            ' timeline key.
                            Case "TYPE"
                                ' The type name becomes the owner.
                                CurrentAppointment.Owner = CurrentActivity.TypeName
                                ' The day view uses the same owner.
                                CurrentAppointmentDAY.Owner = CurrentActivity.TypeName
                                ' The type name becomes the timeline key.
                                CurrentTimelineItem.Key = CurrentActivity.TypeName
                                ' The timeline also stores the type name as a value.
                                CurrentTimelineItem.SetValue("Type", CurrentActivity.TypeName)
                            ' Priority columns set the owner but leave the timeline key as the
                            ' activity ID.
                            Case "PRIORITYNAME"
                                ' The priority name becomes the owner.
                                CurrentAppointment.Owner = CurrentActivity.PriorityName
                                ' The day view uses the same owner.
                                CurrentAppointmentDAY.Owner = CurrentActivity.PriorityName
                                ' The priority is stored under the field name exactly as written
                                ' here.
                                CurrentTimelineItem.SetValue("Prority", CurrentActivity.PriorityName)

                            ' Any other preference value gives no owner.
                            Case Else
                                ' The Schedule1 appointment gets no owner.
                                CurrentAppointment.Owner = Nothing
                                ' The day view gets no owner either.
                                CurrentAppointmentDAY.Owner = Nothing
                        End Select
                    End If 'this added owner on enable


                    ' Each enabled colour rule whose column is also a field of Schedule1 gets its
                    ' value computed and stored on all three items, so the rule has a value to
                    ' test. Rules whose field Schedule1 does not define are skipped.
                    If Not (AryColorRules Is Nothing) Then
                        ' Holds the field name taken from the current rule's column.
                        Dim sField As String
                        ' Holds the value computed for that field.
                        Dim sFieldValue As String

                        ' Rules are processed in list order. If two rules use the same field, the
                        ' value is computed and stored again.
                        For Each ColorRule As myGridEXFormatCondition In AryColorRules
                            ' Disabled rules add nothing to the items.
                            If ColorRule.Enabled = True Then
                                ' The rule's column data member names the field to fill.
                                sField = ColorRule.Column.DataMember.ToString
                                ' The field must exist on Schedule1, otherwise SetValue has
                                ' nowhere to put it.
                                If (Me.Schedule1.Fields.Contains(sField) = True) Then
                                    ' The value is reset before each lookup.
                                    sFieldValue = String.Empty
                                    ' The shared Activities lookup is handed the same prefetched
                                    ' lists, so a colour rule sees the same values as the text.
                                    sFieldValue = Gallanex.Common.Classes.Activities.GetValue(HostApplication, HostFramework, Me.EntityManagerExtended, Me.EntityManagerRelation, Me.EntityManagerProject, sField, CurrentActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFTextBox, HourFormat, ContactListAppt, activityCompanyList, activityGroupList, activityOpportunityList, EntityProjectId)
                                    ' The value is stored under the rule's field name.
                                    CurrentAppointment.SetValue(sField, sFieldValue)
                                    ' Each view needs a new one
                                    CurrentAppointmentDAY.SetValue(sField, sFieldValue)
                                    ' The same value is written to the day-view copy and the
                                    ' timeline item.
                                    CurrentTimelineItem.SetValue(sField, sFieldValue)
                                End If
                            End If
                        Next
                    End If

                    ' These fields are written on every in-range entry, whether or not any colour
                    ' rule uses them.
                    CurrentAppointment.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)
                    ' Each view needs a new one
                    CurrentAppointmentDAY.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)

                    ' Schedule1 gets both the scheduled-with and the scheduled-for values.
                    CurrentAppointment.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)
                    ' Holds who the activity is scheduled for.
                    CurrentAppointment.SetValue("ScheduledFor", CurrentActivity.ScheduledFor)

                    ' Each view needs a new one
                    CurrentAppointmentDAY.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)

                    ' The timeline uses "ACTIVITY …" names for these fields, which differ from the
                    ' schedule field names.
                    CurrentTimelineItem.SetValue("ACTIVITY Scheduled With", CurrentActivity.ScheduledWith)
                    ' The scheduled-for value under its timeline field name.
                    CurrentTimelineItem.SetValue("ACTIVITY Scheduled For", CurrentActivity.ScheduledFor)
                    ' The associated-with value under its timeline field name.
                    CurrentTimelineItem.SetValue("ACTIVITY Associated With", CurrentActivity.AssociatedWith)
                    ' The priority under its timeline field name.
                    CurrentTimelineItem.SetValue("ACTIVITY Priority", CurrentActivity.PriorityName)
                    ' The type under its timeline field name.
                    CurrentTimelineItem.SetValue("ACTIVITY Type", CurrentActivity.TypeName)
                    ' The regarding text under its timeline field name.
                    CurrentTimelineItem.SetValue("ACTIVITY Regarding", CurrentActivity.Regarding)

                    ' Any failure reading the first resource is ignored, and the value set
                    ' earlier, such as "(None)" in resource mode, is kept.
                    Try
                        ' This writes the first resource's name into the timeline resource field.
                        CurrentTimelineItem.SetValue("ACTIVITY Resources", CurrentActivity.Resources.Item(0).Name.ToString)
                    Catch ex As Exception

                    End Try

                    ' The switch is read under a key prefixed with the current database name. For
                    ' a database named DB1 the key is "DB1.ActivityTracking.Switch", and only
                    ' "TRUE" enables it.
                    If Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch") = "TRUE" Then

                        ' Project fields are read only when the activity is attached to a project
                        ' found above.
                        If (Not EntityManagerProject Is Nothing) AndAlso (Not EntityProjectId Is Nothing) Then
                            ' Holds the project field name built from the preferences.
                            Dim ProjectCustomFieldFirstLevel As String
                            ' Holds the value read from that field.
                            Dim ProjectCustomFieldFirstValue As String
                            ' Holds the descriptor found for the field name.
                            Dim BestFieldDescriptor7 As CustomEntityFieldDescriptor
                            ' The field name is the project entity name, a space, and the group
                            ' preference. An entity named Project with Group1 set to Stage gives
                            ' "Project Stage", which is also the name the value is stored under on
                            ' the timeline item.
                            ProjectCustomFieldFirstLevel = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group1")
                            ' The value starts empty before the first group is read.
                            ProjectCustomFieldFirstValue = String.Empty
                            ' The descriptor lookup runs only when a field name was built.
                            If ProjectCustomFieldFirstLevel <> String.Empty Then
                                ' The descriptor is found from the composed name within the
                                ' project entity manager.
                                BestFieldDescriptor7 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectCustomFieldFirstLevel, EntityManagerProject)
                                ' A name that matches no project field is skipped without error.
                                If Not BestFieldDescriptor7 Is Nothing Then
                                    ' The value is read from the attached project record.
                                    ProjectCustomFieldFirstValue = BestFieldDescriptor7.GetValue(EntityProjectId)
                                    ' A Nothing value is not written, so the timeline field stays
                                    ' unset.
                                    If Not ProjectCustomFieldFirstValue Is Nothing Then
                                        ' The value is stored on the timeline item only. The
                                        ' schedules do not get project fields.
                                        CurrentTimelineItem.SetValue(ProjectCustomFieldFirstLevel, ProjectCustomFieldFirstValue.ToString)
                                    End If
                                End If
                            End If

                            ' The same lookup is repeated for the second timeline group
                            ' preference. The two variables are reused and overwritten.
                            ProjectCustomFieldFirstLevel = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group2")
                            ' The descriptor lookup runs only when a field name was built.
                            If ProjectCustomFieldFirstLevel <> String.Empty Then
                                ' The descriptor is found from the second group's composed name.
                                BestFieldDescriptor7 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectCustomFieldFirstLevel, EntityManagerProject)
                                ' A name that matches no field is skipped.
                                If Not BestFieldDescriptor7 Is Nothing Then
                                    ' The second group's value is read from the project record.
                                    ProjectCustomFieldFirstValue = BestFieldDescriptor7.GetValue(EntityProjectId)
                                    ' A Nothing value is not written.
                                    If Not ProjectCustomFieldFirstValue Is Nothing Then
                                        ' The second group's value is stored on the timeline item
                                        ' only.
                                        CurrentTimelineItem.SetValue(ProjectCustomFieldFirstLevel, ProjectCustomFieldFirstValue.ToString)
                                    End If
                                End If
                            End If

                            ' The third group follows the same pattern.
                            ProjectCustomFieldFirstLevel = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group3")
                            ' The descriptor lookup runs only when a field name was built.
                            If ProjectCustomFieldFirstLevel <> String.Empty Then
                                ' The descriptor is found from the third group's composed name.
                                BestFieldDescriptor7 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectCustomFieldFirstLevel, EntityManagerProject)
                                ' A name that matches no field is skipped.
                                If Not BestFieldDescriptor7 Is Nothing Then
                                    ' The third group's value is read from the project record.
                                    ProjectCustomFieldFirstValue = BestFieldDescriptor7.GetValue(EntityProjectId)
                                    ' A Nothing value is not written.
                                    If Not ProjectCustomFieldFirstValue Is Nothing Then
                                        ' The third group's value is stored on the timeline item
                                        ' only.
                                        CurrentTimelineItem.SetValue(ProjectCustomFieldFirstLevel, ProjectCustomFieldFirstValue.ToString)
                                    End If
                                End If
                            End If

                            ' The fourth and last group follows the same pattern.
                            ProjectCustomFieldFirstLevel = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group4")
                            ' The descriptor lookup runs only when a field name was built.
                            If ProjectCustomFieldFirstLevel <> String.Empty Then
                                ' The descriptor is found from the fourth group's composed name.
                                BestFieldDescriptor7 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectCustomFieldFirstLevel, EntityManagerProject)
                                ' A name that matches no field is skipped.
                                If Not BestFieldDescriptor7 Is Nothing Then
                                    ' The fourth group's value is read from the project record.
                                    ProjectCustomFieldFirstValue = BestFieldDescriptor7.GetValue(EntityProjectId)
                                    ' A Nothing value is not written.
                                    If Not ProjectCustomFieldFirstValue Is Nothing Then
                                        ' The fourth group's value is stored on the timeline item
                                        ' only.
                                        CurrentTimelineItem.SetValue(ProjectCustomFieldFirstLevel, ProjectCustomFieldFirstValue.ToString)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' SECONDARY ICONS *********************************************************
                    If (Me.lHideIconAndText = False) Or (Schedule1.View <> Janus.Windows.Schedule.ScheduleView.MonthCalendar) Then
                        ' Icon values follow the same visibility test as the text. A month view
                        ' with icons hidden gets no icon values at all.
                        CurrentAppointment.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        ' Each view needs a new one
                        CurrentAppointmentDAY.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        ' The timeline item gets the same type value.
                        CurrentTimelineItem.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        'Green
                        ' 1 =  all the invitations have been accepted
                        ' 2 = Some of the invitations have been accepted, with none declined => Green/yellow
                        ' 3 = Some of the invitaions have been accepted, some declined = Yellow/Red
                        ' 4 = All the invitatiosn have been declined = Red
                        ' 5 = Some invitations are awaiting a response, with none accepted, some declined = Yellow
                        ' 6 = Some invitations are awaiteing a response, some accepted, none declined = Green/Red
                        If lInvitationStatus = True Then
                            ' The invitation colour is worked out only for shared activities: the
                            ' logged user is not the only participant and more than one contact is
                            ' attached.
                            If CurrentActivity.IsLoggedUserOnlyParticipant = False And CurrentActivity.ContactCount > 1 Then
                                ' Holds every instance that shares this activity's ID.
                                Dim ActivityList As ActivityList = Nothing
                                ' Instances with this activity ID are fetched from the start date
                                ' up to the day after the end date.
                                ActivityList = GetActivityListByGuid(Me.HostFramework, CurrentActivity.ActivityId, FirstInstanceRestriction.Recurring, CurrentActivity.StartTime.Date, CurrentActivity.EndTime.Date.AddDays(1))
                                ' 2 or more invitaions for this activity
                                Dim totalinvitations, totalwaiting, totalaccepted, totaldeclined, totalcompleted As Integer
                                Dim lCompleted, lHadCompleted, lHadAccepted, lHadDeclined, lHadWaiting As Boolean
                                ' One instance is taken out of the total. With 4 instances,
                                ' totalinvitations is 3.
                                totalinvitations = ActivityList.Count - 1

                                'GET all activites with same Invitatiosn ID and count the number of times the calc four else statements are met 
                                ' for each activity with one parent id (that the person is attending)
                                If ActivityList.Count > 1 Then
                                    ' The counters are reset here, inside the Count > 1 branch.
                                    totalwaiting = 0
                                    ' Counts accepted instances.
                                    totalaccepted = 0
                                    ' Counts declined instances.
                                    totaldeclined = 0
                                    ' Counts completed instances.
                                    totalcompleted = 0
                                    lHadCompleted = False
                                    lHadAccepted = False
                                    lHadWaiting = False
                                    lHadDeclined = False
                                    lCompleted = False
                                    ' Each instance adds to at most one counter. Any other status
                                    ' is not counted.
                                    For Each anActivity As Activity In ActivityList
                                        ' The instance's invitation status decides which counter
                                        ' grows.
                                        Select Case anActivity.InvitationStatus
                                            ' Instances still awaiting a reply.
                                            Case ActivityInvitationStatus.AwaitingResponse
                                                ' One more instance awaiting a reply.
                                                totalwaiting = totalwaiting + 1
                                            ' Instances that were accepted.
                                            Case ActivityInvitationStatus.AvailableAndAccepted
                                                ' One more accepted instance.
                                                totalaccepted = totalaccepted + 1
                                            ' Instances that were declined.
                                            Case ActivityInvitationStatus.Declined
                                                ' One more declined instance.
                                                totaldeclined = totaldeclined + 1
                                            ' Instances that were completed.
                                            Case ActivityInvitationStatus.Completed
                                                ' One more completed instance.
                                                totalcompleted = totalcompleted + 1
                                        End Select
                                    Next
                                    ' One awaiting instance is removed, matching the one taken out
                                    ' of the total. If none were awaiting, the value becomes -1.
                                    totalwaiting = totalwaiting - 1
                                    ' The first matching test wins. Four instances all awaiting
                                    ' give 3 = 3, so the colour is Green.
                                    If totalinvitations = totalwaiting Then
                                        ' The colour name is stored as a string value.
                                        CurrentAppointment.SetValue("ico_Invitation", "Green")
                                        ' The day view gets the same colour.
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "Green")
                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "Green")
                                    ElseIf (totalinvitations = totalcompleted) Then
                                        ' Completed instances give Yellow.
                                        CurrentAppointment.SetValue("ico_Invitation", "Yellow")
                                        ' The day view gets the same colour.
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "Yellow")
                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "Yellow")
                                    ElseIf totalwaiting > 0 And totalaccepted = 0 And totaldeclined = 0 Then
                                        ' Awaiting only gives GreenYellow.
                                        CurrentAppointment.SetValue("ico_Invitation", "GreenYellow")
                                        ' The day view gets the same colour.
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "GreenYellow")
                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "GreenYellow")
                                    ElseIf totalwaiting > 0 And (totalaccepted <> 0 Or totaldeclined <> 0) Then
                                        ' Awaiting mixed with replies gives GreenRed.
                                        CurrentAppointment.SetValue("ico_Invitation", "GreenRed")
                                        ' The day view gets the same colour.
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "GreenRed")
                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "GreenRed")
                                    ElseIf totalcompleted > 0 And (totalaccepted <> 0 Or totaldeclined <> 0) Then
                                        ' Completed mixed with replies gives YellowRed.
                                        CurrentAppointment.SetValue("ico_Invitation", "YellowRed")
                                        ' The day view gets the same colour.
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "YellowRed")
                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "YellowRed")
                                    ElseIf totalinvitations = totalaccepted + totaldeclined Then
                                        ' Replies only give Red.
                                        CurrentAppointment.SetValue("ico_Invitation", "Red")
                                        ' Each view needs a new one
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "Red")

                                        ' The timeline gets the same colour.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "Red")
                                    Else
                                        ' Any case not matched above is Yellow. Four completed
                                        ' instances reach this branch, because 3 does not equal 4
                                        ' completed.
                                        CurrentAppointment.SetValue("ico_Invitation", "Yellow")
                                        ' Each view needs a new one
                                        CurrentAppointmentDAY.SetValue("ico_Invitation", "Yellow")
                                        ' The timeline gets the same Yellow.
                                        CurrentTimelineItem.SetValue("ico_Invitation", "Yellow")
                                        'empty may occur in the case of more than one invation  - find out which users
                                        ' maybe possible that they try and attend a meeting not accept it and at a later date
                                        ' -complete it (get 'completed status') all of this will put the activity in yellow
                                    End If


                                End If
                            End If
                        End If

                        ' The secondary icon values are written only when the preference field
                        ' lShowSecondaryIcons is on.
                        If lShowSecondaryIcons Then
                            ' The recurring icon is True for a recurring event or for any activity
                            ' with a recurrence count above zero.
                            CurrentAppointment.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            ' ico_hasDetails holds the plain text converted from the RTF details,
                            ' not a Boolean.
                            CurrentAppointment.SetValue("ico_hasDetails", RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox))
                            ' The alarm flag is stored unchanged.
                            CurrentAppointment.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            ' The private flag is stored unchanged.
                            CurrentAppointment.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)

                            ' Each view needs a new one
                            CurrentAppointmentDAY.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            ' The day view converts the RTF details again, separately from the
                            ' appointment.
                            CurrentAppointmentDAY.SetValue("ico_hasDetails", RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox))
                            ' The day view stores the alarm flag.
                            CurrentAppointmentDAY.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            ' The day view stores the private flag.
                            CurrentAppointmentDAY.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)


                            'Timeline 
                            CurrentTimelineItem.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            ' The timeline reuses the appointment's converted text instead of
                            ' converting the RTF a third time.
                            CurrentTimelineItem.SetValue("ico_hasDetails", CurrentAppointment.GetValue("ico_hasDetails"))
                            ' The timeline stores the alarm flag.
                            CurrentTimelineItem.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            ' The timeline stores the private flag.
                            CurrentTimelineItem.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)
                        End If

                        'CLEARED
                        CurrentAppointment.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        ' Each view needs a new one
                        CurrentAppointmentDAY.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        'Timelime
                        CurrentTimelineItem.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        ' ico_ActivitySeries is True whenever ActivitySeriesAppliedId differs from
                        ' this default-constructed Guid.
                        Dim g As New Guid
                        'Compair the current activity to a blank guid. guids are usually not equal so the icon state is true
                        CurrentAppointment.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> g)
                        ' Each view needs a new one
                        CurrentAppointmentDAY.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> g)
                        ' The timeline gets the same series value.
                        CurrentTimelineItem.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> g)

                        ' The project icon value is only ever set to True. An activity not
                        ' attached to a project simply gets no value.
                        If lProjectManagerAvailable = True AndAlso lProjectSubEntity = True Then
                            ' The attachment check is separate from the EntityProjectId lookup
                            ' above and is called with the host application.
                            If Gallanex.Common.Classes.CustomSubEntityRelations.isActivityAttachedToProject(Me.HostApplication, HostFramework, EntityDataMode, CurrentActivity, Me.EntityManagerProject) = True Then
                                ' The project icon value is set on the Schedule1 appointment.
                                CurrentAppointment.SetValue("ico_ProjectTotals", True)
                                ' The day view gets the same project icon value.
                                CurrentAppointmentDAY.SetValue("ico_ProjectTotals", True)
                                ' The timeline gets the same project icon value.
                                CurrentTimelineItem.SetValue("ico_ProjectTotals", True)
                            End If
                        End If
                    End If

                    ' This is reached only in resource mode, which cannot pass the USER test at
                    ' the top. The activity therefore passed the visibility filter, and its first
                    ' entry was already added.
                    If AddResourceClones Then
                        'Set the loop counter to zero for Number of Appointments
                        Dim loop_counter As Integer = 0

                        ' LOOP THROUGH THE RESOURCES - ignore 1st item as you have already added it to the list
                        For Each myresources As ActivityResource In CurrentActivity.Resources

                            ' Index 0 was placed above. With resources A, B and C, the copies are
                            ' made for B and C.
                            If loop_counter <> 0 Then

                                Dim NewScheduleAppointment As Janus.Windows.Schedule.ScheduleAppointment
                                ' The copies carry the colour-rule values, icons and
                                ' cleared flag set above. Copies go to Schedule1 and
                                ' the timeline only, so the day view shows just the
                                ' first resource.
                                NewScheduleAppointment = CurrentAppointment.Clone 'as prevents it going to the same reference
                                ' Each copy's owner is the resource at the current loop position.
                                NewScheduleAppointment.Owner = CurrentActivity.Resources(loop_counter).Name.ToString
                                ' The copy is added to Schedule1 only.
                                Schedule1.Appointments.Add(NewScheduleAppointment)

                                'and the other for the Timeline
                                Dim NewTimelimeItem As Janus.Windows.TimeLine.TimeLineItem
                                ' The timeline copy carries the values set on the original item.
                                NewTimelimeItem = CurrentTimelineItem.Clone
                                ' The copy's key is the resource name, replacing the first
                                ' resource's key.
                                NewTimelimeItem.Key = CurrentActivity.Resources(loop_counter).Name.ToString
                                ' The timeline copy is added only when a timeline control exists.
                                If Not Timeline Is Nothing Then
                                    ' The copy joins the timeline alongside the original item.
                                    Timeline.Items.Add(NewTimelimeItem)
                                End If

                            End If

                            ' The counter moves for every resource, including the skipped first
                            ' one, so it keeps step with the position in the list.
                            loop_counter += 1
                        Next
                    End If
                Else

                    ' An activity outside the visible range still gets a bare appointment on
                    ' Schedule1, with no text, owner or field values, only its times.
                    Dim tmpAppointment As New Janus.Windows.Schedule.ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)

                    ' The Tag keeps the activity, so the bare entry still leads back to it.
                    tmpAppointment.Tag = CurrentActivity
                    ' Only Schedule1 receives the out-of-range entry.
                    Schedule1.Appointments.Add(tmpAppointment)

                End If
            End If
        Catch ex As Exception
            ' Any unexpected error skips the remaining steps for this activity only, and the
            ' caller can continue with the next one.
            Gallanex.Common.Utilities.LogError.Write(ex, "AddActivityToSchedule")
        End Try
    End Sub


End Class
