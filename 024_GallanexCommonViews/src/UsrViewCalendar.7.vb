' Turns each activity into matching items for three views: the main schedule (Schedule1), the day
' schedule (ScheduleDayView) and the timeline (Timeline1). AddActivityToSchedule filters repeated
' copies of shared activities through the AryActivityIDs list, which persists between calls. It
' then builds the three items, fills their text, grouping owner or key, colour-rule values and
' icon fields from the preferences in PreferencesCVP, and adds them. Schedule1_AppointmentAdded
' later recolours activity-tagged items, and schedule1_DrawScheduleArea draws custom header labels
' and multi-row text. RefreshStatusBar counts the distinct Schedule1 items inside
' VisibleStartDate..VisibleEndDate and writes that count to the host's status bar.
Option Explicit On
Option Strict Off

Imports Microsoft.VisualBasic
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Security
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.ScrollBar
Imports Janus.Data
Imports Act.Shared
Imports Act.Framework.CustomEntities


Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ClassExtension_ACT.clsExtension
Imports Gallanex.Common.Classes.ClassExtension_ACT.clsActivityExtension
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports System.ComponentModel

Imports Gallanex.Common.ViewsPlus.UsrViewCalendarComponents
Imports Gallanex.Common.ViewsPlus.UsrViewCalendarChooser

Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports System.Globalization

Imports Act.Shared.Collections
Imports Gallanex.Common.DocEngine


Imports System.Math

Imports GCalendar = Google.GData.Calendar
Imports GData = Google.GData
Imports Google.GData.Client

Imports Common = Gallanex.Common

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl


    '' Display Options Switches (From Preference File) ''


    '' End Switch ''



#Region " Calendar Code "

    '' Add scheduledactivity to schedule ''
    Private Sub AddActivityToSchedule(ByVal CurrentActivity As Act.Framework.Activities.Activity)
        ' The whole method runs inside one Try, and the inner Try blocks catch only their own
        ' steps. Any other exception ends the work for this activity and is logged at the bottom,
        ' so items built up to that point are never added.
        Try
            Dim NewAppointment As Janus.Windows.Schedule.ScheduleAppointment = Nothing
            Dim NewDayAppointment As Janus.Windows.Schedule.ScheduleAppointment = Nothing
            Dim NewTimelineAppointment As Janus.Windows.TimeLine.TimeLineItem = Nothing

            '' A non-recurring activity shared by several users is only shown once ''

            Dim AppointmentIsOK As Boolean = True

            ' This filter runs only for non-recurring activities and only when invitations are
            ' shown. The first organizer's or logged user's instance records its ID, and a later
            ' instance with the same ID is rejected. Instances that belong to neither are rejected
            ' outright. AryActivityIDs keeps its IDs between calls until it is cleared elsewhere,
            ' so repeating a call for the same activity without that reset rejects it as a
            ' duplicate.
            If CurrentActivity.RecurPeriod = ActivityRecurPeriod.None AndAlso lShowInvitations = True Then
                If CurrentActivity.IsOrganizersInstance = True Or CurrentActivity.IsLoggedUsersInstance = True Then

                    If AryActivityIDs.IndexOf(CurrentActivity.ActivityId) = -1 Then
                        AryActivityIDs.Add(CurrentActivity.ActivityId)
                    Else
                        AppointmentIsOK = False
                    End If
                Else
                    AppointmentIsOK = False
                End If
            End If


            ' An activity rejected above still enters this block when Schedule1 has several owners
            ' and columns are grouped by USER. Its items are then built, but the AppointmentIsOK
            ' check further down keeps them out of all three views.
            If AppointmentIsOK = True Or (Schedule1.MultiOwner = True And PreferencesCVP.GetValue("Calendar.MultipleColumns") = "USER") Then
                ' This is an overlap test. An activity passes if it ends on or after the visible
                ' start and starts on or before the visible end. For example, one that begins two
                ' days before the visible start and ends one day after it is kept, even though it
                ' starts outside the range.
                If CurrentActivity.OccurEndTime >= VisibleStartDate And CurrentActivity.OccurTime <= VisibleEndDate Then
                    NewAppointment = Nothing
                    NewDayAppointment = Nothing
                    NewTimelineAppointment = Nothing

                    ' The three items are separate objects with the same start and end. Every
                    ' later step sets them one by one, so a change to one view usually needs
                    ' matching lines for the other two.
                    NewAppointment = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    NewDayAppointment = New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    NewTimelineAppointment = New TimeLineItem(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)

                    '' Optional Preference ''
                    If PreferencesCVP.GetValue("Hide Timeless") = "TRUE" And CurrentActivity.IsTimeless = True Then
                        ' With Hide Timeless set, the two schedule items are hidden rather than
                        ' skipped. They still go into Schedule1 and the day view, so
                        ' RefreshStatusBar still counts them. The timeline item stays visible.
                        NewAppointment.Visible = False
                        NewDayAppointment.Visible = False
                    End If

                    ' A timeless activity becomes an all-day item in all three views.
                    NewAppointment.AllDayEvent = CurrentActivity.IsTimeless
                    NewDayAppointment.AllDayEvent = CurrentActivity.IsTimeless
                    NewTimelineAppointment.AllDayEvent = CurrentActivity.IsTimeless

                    NewAppointment.AllDayEvent = CurrentActivity.IsTimeless
                    NewDayAppointment.AllDayEvent = CurrentActivity.IsTimeless

                    '' Needed for Grouping in Timeline ''
                    NewTimelineAppointment.Key = CurrentActivity.ActivityId.ToString

                    '' CalendarView Appointment Decoration ''
                    Dim hostProject As Classes.CustomSubEntityGallanex = Nothing
                    Dim customSubEntityLookUpField As String = "EntityManagerProject"

                    ' When EntityManagerProject is Nothing, hostProject stays Nothing. It is then
                    ' passed as Nothing to the text, description and colour-rule value builders
                    ' below.
                    If EntityManagerProject IsNot Nothing Then

                        hostProject = CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, CurrentActivity.ActivityId, EntityManagerProject)

                    End If

                    '' cache look up pickers ''

                    Dim CurrentGroups As Act.Framework.Groups.GroupList = CurrentActivity.GetGroups()
                    ' The related groups, companies, contacts and opportunities are fetched once
                    ' here. The same lists go to every text, description and colour-rule lookup in
                    ' this method, so those lookups do not fetch them again.
                    Dim CurrentCompanies As Act.Framework.Companies.CompanyList = CurrentActivity.GetCompanies

                    Dim CurrentContacts As Act.Framework.Contacts.ContactList = Classes.Activities.GetCurrentContacts(HostFramework, CurrentActivity.ActivityContacts, False)

                    Dim CurrentOpportunities As Act.Framework.Opportunities.OpportunityList = Classes.Activities.GetOpportunities(HostFramework, CurrentActivity)

                    Try
                        ' Text is built unless the view is Timeline and lHideIconAndText is set.
                        ' In that case the items get no text here, and the icon section further
                        ' down is skipped under the same condition.
                        If lHideIconAndText = False Or Schedule1.View <> ScheduleView.Timeline Then
                            ' A private activity that the logged user does not organize shows only
                            ' the ScheduledFor name plus the word Private. None of its fields are
                            ' built.
                            If CurrentActivity.IsPrivate = True And Not CurrentActivity.IsLoggedUserOrganizer = True Then
                                NewAppointment.Text = CurrentActivity.ScheduledFor & " Private"
                                NewDayAppointment.Text = CurrentActivity.ScheduledFor & " Private"

                            Else
                                ' Only NewAppointment gets the built text. The lines after the If
                                ' trim it and copy it to the day and timeline items.
                                NewAppointment.Text = GetAppointmentText(CurrentActivity, NewAppointment, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, lFieldLabel, lFieldLabelLength, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, True, HourFormat, CurrentContacts, CurrentCompanies, CurrentGroups, CurrentOpportunities, hostProject)
                            End If

                            ' Trimming before copying keeps the text identical across all three
                            ' items at this point.
                            NewAppointment.Text = NewAppointment.Text.ToString.Trim()
                            NewDayAppointment.Text = NewAppointment.Text
                            NewTimelineAppointment.Text = NewAppointment.Text
                        End If

                    Catch ex As Exception
                        ' If building the text fails, the error is logged and the method goes on
                        ' with whatever text was already set, so the activity is still placed.
                        LogError.Write(ex, "AddActivityToSchedule:Text")
                    End Try

                    ' In Timeline view with one field per line, both descriptions are cleared.
                    ' This branch also skips the description text and the [P] and [B] markers
                    ' added in the Else branch.
                    If Schedule1.View = ScheduleView.Timeline And lEachFieldOnItsOwnLine = True Then
                        NewAppointment.Description = ""
                        NewDayAppointment.Description = ""
                    Else
                        Try
                            Dim sb As String = String.Empty
                            ' A private activity organized by someone else gets an empty
                            ' description, so none of its fields reach the description or the
                            ' text.
                            If CurrentActivity.IsPrivate = True And Not CurrentActivity.IsLoggedUserOrganizer = True Then
                                sb = ""
                            Else
                                sb = GetAppointmentDescription(CurrentActivity, NewAppointment, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, lFieldLabel, lFieldLabelLength, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, HourFormat, CurrentContacts, CurrentCompanies, CurrentGroups, CurrentOpportunities, hostProject)
                            End If
                            ' With one field per line, the fields stay in the description.
                            ' Otherwise they are appended to the text after a space and the
                            ' description is cleared. Only the two schedule items get that
                            ' appended text; the timeline item keeps the text copied earlier.
                            If lEachFieldOnItsOwnLine Then
                                NewAppointment.Description = sb
                                NewDayAppointment.Description = sb
                            Else
                                Try
                                    NewAppointment.Text = NewAppointment.Text.ToString.Trim() & " " & sb
                                    NewDayAppointment.Text = NewAppointment.Text
                                    NewAppointment.Description = ""
                                    NewDayAppointment.Description = ""
                                Catch ex As Exception
                                End Try

                            End If

                            ' The markers are added after the description has been appended, and
                            ' the banner marker goes in front of the private one. For example,
                            ' private banner text "Call" becomes "[P] Call" and then "[B] [P]
                            ' Call" on all three items.
                            If CurrentActivity.IsPrivate = True Then
                                NewAppointment.Text = "[P] " & NewAppointment.Text
                                NewDayAppointment.Text = "[P] " & NewDayAppointment.Text
                                NewTimelineAppointment.Text = "[P] " & NewTimelineAppointment.Text
                            End If

                            If CurrentActivity.UseAllDayBanner = True Then
                                NewAppointment.Text = "[B] " & NewAppointment.Text
                                NewDayAppointment.Text = "[B] " & NewDayAppointment.Text
                                NewTimelineAppointment.Text = "[B] " & NewTimelineAppointment.Text
                            End If

                        Catch ex As Exception
                        End Try

                    End If

                    ' Tag the Schedule Appoint with the Activity.  '
                    NewAppointment.Tag = CurrentActivity
                    ' All three items carry the Activity itself as their tag.
                    ' Schedule1_AppointmentAdded reads this tag to pick colours, and
                    ' RefreshStatusBar groups items by it to count each activity once.
                    NewDayAppointment.Tag = CurrentActivity
                    NewTimelineAppointment.Tag = CurrentActivity

                    '' Owner ''

                    Dim OwnerReturn As Boolean = True
                    ' AddResourceClones is set only in RESOURCE grouping, with more than one
                    ' resource and lShowMultipleResources on. It triggers the clone loop at the
                    ' end of the method.
                    Dim AddResourceClones As Boolean = False

                    ' In Month and Timeline views, owners are kept only when
                    ' Calendar.MultipleColumns.Monthly is TRUE. Every other view always goes on to
                    ' the column preference. When owners are dropped, the timeline key keeps the
                    ' activity ID set earlier.
                    If Schedule1.View = ScheduleView.Month Or Schedule1.View = ScheduleView.Timeline Then
                        If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                            OwnerReturn = True
                        Else
                            OwnerReturn = False
                        End If
                    Else
                        OwnerReturn = True
                    End If

                    If OwnerReturn = False Then
                        NewAppointment.Owner = Nothing
                        NewDayAppointment.Owner = Nothing
                    Else

                        ' The column preference decides what each item is grouped by: Owner for
                        ' the two schedule items, Key for the timeline item. FALSE and any
                        ' unlisted value clear the grouping. For example, with TYPE, a call and a
                        ' meeting go into columns named after their type names.
                        Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                            Case "FALSE"
                                NewAppointment.Owner = Nothing
                                NewDayAppointment.Owner = Nothing
                                NewTimelineAppointment.Key = Nothing
                            ' In USER mode the timeline key is always the accessor name. The
                            ' schedule items use the ScheduledFor name for the organizer's
                            ' instance and the accessor name for every other instance.
                            Case "USER"
                                NewAppointment.Owner = CurrentActivity.AccessorName
                                NewDayAppointment.Owner = CurrentActivity.AccessorName
                                NewTimelineAppointment.Key = CurrentActivity.AccessorName
                                If CurrentActivity.IsOrganizersInstance Then
                                    NewAppointment.Owner = CurrentActivity.ScheduledFor
                                    NewDayAppointment.Owner = CurrentActivity.ScheduledFor
                                Else
                                    NewAppointment.Owner = CurrentActivity.AccessorName
                                    NewDayAppointment.Owner = CurrentActivity.AccessorName
                                End If

                            Case "RESOURCE" '' Group by resource ''
                                ' With no resources, the items are grouped under "(None)". With
                                ' one or more, the first resource's name groups the main items.
                                Select Case CurrentActivity.Resources.Count
                                    Case 0
                                        NewAppointment.Owner = "(None)"
                                        NewDayAppointment.Owner = "(None)"
                                        NewTimelineAppointment.Key = "(None)"
                                    Case 1
                                        NewAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                        NewDayAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                        NewTimelineAppointment.Key = CurrentActivity.Resources.Item(0).Name.ToString

                                    Case Else
                                        NewAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                        NewDayAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                        NewTimelineAppointment.Key = CurrentActivity.Resources.Item(0).Name.ToString
                                        ' Both branches put the main items under the first
                                        ' resource. The only difference is that
                                        ' lShowMultipleResources also requests clones for the
                                        ' remaining resources.
                                        If Not lShowMultipleResources Then

                                            NewAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                            NewDayAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                            NewTimelineAppointment.Key = CurrentActivity.Resources.Item(0).Name.ToString
                                        Else
                                            NewAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                            NewDayAppointment.Owner = CurrentActivity.Resources.Item(0).Name.ToString
                                            NewTimelineAppointment.Key = CurrentActivity.Resources.Item(0).Name.ToString
                                            ' Index 0 is skipped because the first resource
                                            ' already owns the main item. With resources A, B
                                            ' and C, the main item goes under A and clones go
                                            ' under B and C. The clones are added further down to
                                            ' Schedule1 and Timeline1, but not to the day view,
                                            ' whatever AppointmentIsOK is.
                                            AddResourceClones = True
                                        End If
                                End Select

                            Case "TYPE"
                                NewAppointment.Owner = CurrentActivity.TypeName
                                NewDayAppointment.Owner = CurrentActivity.TypeName
                                NewTimelineAppointment.Key = CurrentActivity.TypeName
                            Case "PRIORITYNAME"
                                NewAppointment.Owner = CurrentActivity.PriorityName
                                NewDayAppointment.Owner = CurrentActivity.PriorityName
                                NewTimelineAppointment.Key = CurrentActivity.PriorityName
                            Case Else
                                NewAppointment.Owner = Nothing
                                NewDayAppointment.Owner = Nothing
                                NewTimelineAppointment.Key = Nothing
                        End Select

                    End If

                    ' Only items that passed the filter at the top go into the views.
                    ' Schedule1_AppointmentAdded reads only the Tag, which is already set here.
                    ' The field values, icons and flags below are set after this add.
                    If AppointmentIsOK = True Then
                        Schedule1.Appointments.Add(NewAppointment)

                        ScheduleDayView.Appointments.Add(NewDayAppointment)

                        Timeline1.Items.Add(NewTimelineAppointment)
                    End If


                    ' Only enabled rules whose column is among Schedule1's fields are used. For
                    ' each one, the activity's value for that column is computed and stored on the
                    ' main and day items. The timeline item gets no colour-rule values.
                    If Not AryColorRules Is Nothing Then
                        For Each fc As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In AryColorRules
                            If fc.Enabled Then

                                Dim sColumnName As String = fc.Column.DataMember.ToString

                                If Schedule1.Fields.Contains(sColumnName) Then

                                    ''get value of activity for that column ''

                                    Dim Values As String = String.Empty
                                    Values = Classes.Activities.GetValue(HostFramework, EntityManagerProject, sColumnName, _
                                                                         CurrentActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFTextBox, HourFormat, CurrentContacts, CurrentCompanies, CurrentGroups, CurrentOpportunities, hostProject)

                                    NewAppointment.SetValue(sColumnName, Values)
                                    NewDayAppointment.SetValue(sColumnName, Values)
                                End If
                            End If
                        Next
                    End If

                    ' AssociatedWith and ScheduledWith are set on all three items, whatever the
                    ' view or options.
                    NewAppointment.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)
                    NewDayAppointment.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)

                    NewAppointment.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)
                    NewDayAppointment.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)


                    NewTimelineAppointment.SetValue("AssociatedWith", CurrentActivity.AssociatedWith)
                    NewTimelineAppointment.SetValue("ScheduledWith", CurrentActivity.ScheduledWith)

                    '' TIMELINE DOESN'T SUPPORT ICONS --
                    If lHideIconAndText = False Or Schedule1.View <> ScheduleView.Timeline Then
                        ' The icon fields, invitation status, secondary icons, cleared flag,
                        ' series flag and project marker are all skipped under the same condition
                        ' that skips the text: Timeline view with lHideIconAndText set.
                        NewAppointment.SetValue("ico_TypeName", CurrentActivity.TypeName)
                        NewDayAppointment.SetValue("ico_TypeName", CurrentActivity.TypeName)

                        NewTimelineAppointment.SetValue("ico_TypeName", CurrentActivity.TypeName)

                        If lInvitationStatus Then

                            ' The invitation summary is built only when the activity has more than
                            ' one contact and the logged user is not its only participant. It
                            ' loads the first instance of each copy of this activity from its
                            ' start date up to the day after its end date.
                            If Not CurrentActivity.IsLoggedUserOnlyParticipant And CurrentActivity.ContactCount > 1 Then
                                Dim CurrentActivityList As ActivityList = Nothing
                                CurrentActivityList = Classes.Activities.GetActivityListByGuid(HostFramework, CurrentActivity.ActivityId, FirstInstanceRestriction.Yes, CurrentActivity.StartTime.Date, CurrentActivity.EndTime.Date.AddDays(1))
                                ' SumTotal is the instance count minus one. After the loop,
                                ' SumAccepted is also lowered by one, so one accepted instance is
                                ' taken out of every comparison below.
                                Dim SumTotal As Integer = CInt(CurrentActivityList.Count - 1)
                                ' With a single instance found, no invitation icon is set at all.
                                If CurrentActivityList.Count > 1 Then

                                    Dim SumAccepted As Integer = 0
                                    Dim SumUnknown As Integer = 0
                                    Dim SumUnanswered As Integer = 0
                                    Dim SumDeclined As Integer = 0
                                    Dim IsLoggedUserParticipant As Boolean = False
                                    Dim IsOrganizer As Boolean = False
                                    Dim IsLoggedUserOrganizer As Boolean = False
                                    Dim hasIdenticalOrgParts As Boolean = False
                                    Dim IsParticipant As Boolean = False
                                    For Each ac As Activity In CurrentActivityList
                                        Select Case ac.InvitationStatus
                                            Case ActivityInvitationStatus.Accepted
                                                SumAccepted += 1
                                            Case ActivityInvitationStatus.Declined
                                                SumDeclined += 1
                                            Case ActivityInvitationStatus.Pending
                                                SumUnknown += 1
                                            Case ActivityInvitationStatus.Unanswered
                                                SumUnanswered += 1

                                        End Select
                                    Next
                                    SumAccepted += -1

                                    ' Green means every counted instance accepted. Yellow means
                                    ' all pending. GreenYellow means some accepted and the rest
                                    ' pending. GreenRed means some accepted and some declined or
                                    ' unanswered. For example, four instances with three accepted
                                    ' and one pending give SumTotal 3 and SumAccepted 2, which
                                    ' leads to GreenYellow.
                                    If SumTotal = SumAccepted Then
                                        NewAppointment.SetValue("ico_Invitation", "Green")
                                        NewDayAppointment.SetValue("ico_Invitation", "Green")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "Green")

                                    ElseIf SumTotal = SumUnknown Then

                                        NewAppointment.SetValue("ico_Invitation", "Yellow")
                                        NewDayAppointment.SetValue("ico_Invitation", "Yellow")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "Yellow")
                                    ElseIf SumAccepted > 0 And SumDeclined = 0 And SumUnanswered = 0 Then

                                        NewAppointment.SetValue("ico_Invitation", "GreenYellow")
                                        NewDayAppointment.SetValue("ico_Invitation", "GreenYellow")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "GreenYellow")
                                    ElseIf SumAccepted > 0 And (SumDeclined <> 0 Or SumUnanswered <> 0) Then

                                        NewAppointment.SetValue("ico_Invitation", "GreenRed")
                                        NewDayAppointment.SetValue("ico_Invitation", "GreenRed")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "GreenRed")
                                    ElseIf SumUnknown > 0 And (SumDeclined <> 0 Or SumUnanswered <> 0) Then

                                        NewAppointment.SetValue("ico_Invitation", "YellowRed")
                                        NewDayAppointment.SetValue("ico_Invitation", "YellowRed")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "YellowRed")

                                    ElseIf SumTotal = (SumDeclined + SumUnanswered) Then

                                        NewAppointment.SetValue("ico_Invitation", "Red")
                                        NewDayAppointment.SetValue("ico_Invitation", "Red")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "Red")
                                    Else

                                        ' Any combination not matched above falls back to Yellow.
                                        NewAppointment.SetValue("ico_Invitation", "Yellow")
                                        NewDayAppointment.SetValue("ico_Invitation", "Yellow")
                                        NewTimelineAppointment.SetValue("ico_Invitation", "Yellow")
                                    End If
                                End If

                            End If
                        End If

                        ' The recurring icon is true for a recurring event or any positive recur
                        ' count. ico_hasDetails holds the details converted from RTF to plain text
                        ' through RTFTextBox, not a Boolean. The timeline item reuses the main
                        ' item's converted value instead of converting again.
                        If lShowSecondaryIcons Then
                            NewAppointment.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            NewAppointment.SetValue("ico_hasDetails", Classes.RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox))
                            NewAppointment.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            NewAppointment.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)

                            NewDayAppointment.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            NewDayAppointment.SetValue("ico_hasDetails", Classes.RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox))
                            NewDayAppointment.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            NewDayAppointment.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)

                            NewTimelineAppointment.SetValue("ico_IsRecurringEvent", CurrentActivity.IsRecurringEvent Or CurrentActivity.RecurCount > 0)
                            NewTimelineAppointment.SetValue("ico_hasDetails", NewAppointment.GetValue("ico_hasDetails"))
                            NewTimelineAppointment.SetValue("ico_IsAlarmed", CurrentActivity.IsAlarmed)
                            NewTimelineAppointment.SetValue("ico_IsPrivate", CurrentActivity.IsPrivate)
                        End If

                        ' The cleared flag is stored as the string TRUE or FALSE, unlike the
                        ' Boolean icon fields beside it.
                        NewAppointment.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        NewDayAppointment.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))
                        NewTimelineAppointment.SetValue("isCleared", IIf(CurrentActivity.IsCleared, "TRUE", "FALSE"))


                        ' The series icon is true whenever ActivitySeriesAppliedId differs from
                        ' the default value of its type.
                        NewAppointment.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)
                        NewDayAppointment.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)
                        NewTimelineAppointment.SetValue("ico_ActivitySeries", CurrentActivity.ActivitySeriesAppliedId <> Nothing)


                        ' The project marker is set, always to True, only when the project manager
                        ' is available, the sub-entity option is on and the activity is attached
                        ' to the project. Otherwise the field is left unset rather than set to
                        ' False.
                        If lProjectManagerAvailable Then
                            If lProjectSubEntity AndAlso CustomSubEntityRelations.isActivityAttachedToProject(HostFramework, EntityDataMode, CurrentActivity, EntityManagerProject) = True Then
                                NewAppointment.SetValue("ico_ProjectTotals", True)
                                NewDayAppointment.SetValue("ico_ProjectTotals", True)
                                NewTimelineAppointment.SetValue("ico_ProjectTotals", True)
                            End If
                        End If

                    End If

                    ' The loop walks CurrentActivity.Resources in order. X tracks the position so
                    ' that Item(X) names the resource for each clone. Each clone changes only its
                    ' owner or key.
                    If AddResourceClones Then
                        Dim X As Integer = 0
                        Dim r As Act.Framework.ActivityResources.ActivityResource
                        For Each r In CurrentActivity.Resources
                            '' skip if 1st
                            If X <> 0 Then
                                ' Values set above on NewAppointment
                                ' (colour-rule fields, icons, isCleared) are already set
                                ' when this clone is taken.
                                Dim newschedluleapp As Janus.Windows.Schedule.ScheduleAppointment = NewAppointment.Clone
                                ' The schedule clone goes only into Schedule1, under the resource
                                ' at position X.
                                newschedluleapp.Owner = CurrentActivity.Resources.Item(X).Name.ToString
                                Schedule1.Appointments.Add(newschedluleapp)


                                ''timeline ''
                                Dim NewTimelineItem As TimeLineItem = NewTimelineAppointment.Clone
                                ' The timeline clone is grouped under the same resource as the
                                ' matching schedule clone.
                                NewTimelineItem.Key = CurrentActivity.Resources.Item(X).Name.ToString
                                Timeline1.Items.Add(NewTimelineItem)
                            End If
                            ' X increases for every resource, including the skipped first one, so
                            ' it stays in step with the position in the loop.
                            X = X + 1
                        Next
                    End If

                Else
                    ' An activity outside the visible range still gets a bare item in Schedule1,
                    ' with only its times and tag. It has no text, owner or icons, and nothing is
                    ' added to the day view or timeline. RefreshStatusBar's range filter leaves it
                    ' out of the count.
                    Dim deleteAppointment As New ScheduleAppointment(CurrentActivity.OccurTime, CurrentActivity.OccurEndTime)
                    deleteAppointment.Tag = CurrentActivity
                    Schedule1.Appointments.Add(deleteAppointment)
                End If
            Else

            End If

        Catch ex As Exception
            ' Any error not caught by the inner blocks is logged here, and the activity is left
            ' out.
            LogError.Write(ex, "AddActivityToSchedule")

        End Try

    End Sub

    ''Drawschedule area event is use for In-Cell controls for icons/images
    Private Sub schedule1_DrawScheduleArea(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DrawScheduleAreaEventArgs) Handles Schedule1.DrawScheduleArea
        ''Allows you to alter the appearance of the cells on the schedule.
        If e.OwnerDrawnArea = OwnerDrawnArea.MeetingIcon Then
            ' In Timeline and Month views, with Schedule.MultiRows set to TRUE, the meeting-icon
            ' area is repainted with the item's text and description in DayFont, inside the area's
            ' bounds. In other views the control draws that area itself, because Handled stays
            ' unset.
            If (Schedule1.View = ScheduleView.Timeline) Or (Schedule1.View = ScheduleView.Month) Then
                If PreferencesCVP.GetValue("Schedule.MultiRows") = "TRUE" Then
                    e.PaintBackground()
                    e.Graphics.DrawString(e.Appointment.Text & " " & e.Appointment.Description, Schedule1.DayFont, e.ForeBrush, e.Bounds)
                    e.Handled = True
                End If
            End If
        End If

        ' The header background is repainted for every view. Only Week view then draws a label and
        ' sets Handled; the Day, Timeline and Month cases leave just the background.
        If e.OwnerDrawnArea = OwnerDrawnArea.DayHeaderLabels Then
            e.PaintBackground()

            Dim LabelString As String = String.Empty
            Dim LabelXPos As Integer = 0
            Dim LabelYPos As Integer = 0

            Select Case Schedule1.View
                Case ScheduleView.Day
                Case ScheduleView.Timeline
                Case ScheduleView.Week

                    ' The label shrinks as the number of shown dates grows. Below 7 it shows the
                    ' day number, seven spaces and the full weekday name; 7 to 9 dates use four
                    ' spaces; 10 to 19 use the abbreviated name; 20 to 29 show only the number
                    ' with a leading space; 30 or more show the bare number. For example, a
                    ' 12-date range uses the abbreviated weekday. Weekday names follow the current
                    ' culture.
                    Select Case Schedule1.Dates.Count
                        Case Is < 7
                            LabelString = " " & e.DateTime.ToString("dd") & "       " & e.DateTime.ToString("dddd")
                        Case Is < 10
                            LabelString = " " & e.DateTime.ToString("dd") & "    " & e.DateTime.ToString("dddd")
                        Case Is < 20
                            LabelString = " " & e.DateTime.ToString("dd") & " " & e.DateTime.ToString("ddd")
                        Case Is < 30
                            LabelString = " " & e.DateTime.ToString("dd")
                        Case Else '30 and up
                            LabelString = e.DateTime.ToString("dd")
                    End Select

                    LabelXPos = 0
                    LabelYPos = 0

                    ' The label is drawn 5 pixels right of and 3 pixels below the header area's
                    ' top-left corner.
                    LabelXPos = e.Bounds.X + 5
                    LabelYPos = e.Bounds.Y + 3


                    e.Graphics.DrawString(LabelString, Schedule1.DayFont, e.ForeBrush, LabelXPos, LabelYPos)
                    e.Handled = True
                Case ScheduleView.Month
            End Select
        End If
    End Sub


    Private Sub Schedule1_AppointmentAdded(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule1.AppointmentAdded
        'Note that the rest of the colors are set in AddActivityToSchedule'
        Try

            ' Items tagged with a contact, a Google calendar event entry or a custom sub-entity
            ' keep their colours. Any other tag is treated as an Activity, and the item is
            ' recoloured only when the internal-colour-rules preference is TRUE. A tag of any
            ' other type fails the cast, and the error is logged below.
            If TypeOf e.Appointment.Tag Is Act.Framework.Contacts.Contact Then
            Else
                If (TypeOf e.Appointment.Tag Is GCalendar.EventEntry) Then

                ElseIf (TypeOf e.Appointment.Tag Is Classes.CustomSubEntityGallanex) Then

                ElseIf PreferencesCVP.GetValue("Use ACT's Internal Color Rules") = "TRUE" Then

                    'PICKUP THE SAME COLOR SETTINGS AS ACT!'
                    Dim BannerNewColor As Color

                    ' A banner colour whose ARGB value equals -16777216 leaves the item's colours
                    ' untouched. Any other banner colour is used for both the item's fore colour
                    ' and its border. This also applies to the bare out-of-range items, since they
                    ' carry the Activity tag too.
                    If Not CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor.ToArgb = -16777216 Then
                        BannerNewColor = CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor
                        e.Appointment.FormatStyle.ForeColor = BannerNewColor
                        e.Appointment.BorderColor = BannerNewColor

                    End If
                End If
            End If
        Catch ex As Exception
            ' A colouring failure is logged, and the item stays in the schedule with its default
            ' colours.
            LogError.Write(ex, "UsrViewCalendar:AppointmentAdded:BannerColor")
        End Try
    End Sub


    Private Sub Schedule1AppointmentPaint(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs)

    End Sub

#End Region

#Region " Print and PivotGrid "

    Private Sub RefreshStatusBar()

        Try

            '' Status Bar - Number of Entries in List

            If Not HostApplication Is Nothing Then

                Dim lStatusBar As StatusBar = Nothing
                ' The status bar is found by the name statusBar inside the host application. If
                ' the host or that control is missing, nothing is updated.
                lStatusBar = CType(Classes.ACTAPPFunctions.FindControl("statusBar", HostApplication), StatusBar)

                If Not lStatusBar Is Nothing Then
                    ' This counts the items in Schedule1 within the visible range, taking
                    ' resource clones of the same activity and start only once.
                    Dim ScheduledAppointmentCount As Integer = Me.Schedule1.Appointments.Cast(Of ScheduleAppointment)().Where(Function(a) a.EndTime >= VisibleStartDate And a.StartTime <= VisibleEndDate).Select(Function(a) New With {Key .Tag = a.Tag, Key .Start = a.StartTime}).Distinct().Count() ' We know how many Appointments we have on screen.
                    ' Only Schedule1 is counted, and items hidden by Hide Timeless still count.
                    ' Distinct works here because the Key properties of the anonymous type define
                    ' its equality. So an activity shown under resources A, B and C, with the same
                    ' tag and start, counts once. The text goes into the second panel, at index 1.
                    lStatusBar.Panels(1).Text = ScheduledAppointmentCount.ToString & " activities in Impact - Calendar View Plus"
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Public Sub RefreshAppointment()

    End Sub


End Class
