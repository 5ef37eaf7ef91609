' Fills one DataRow of a Janus GridEX data source from an Act activity. The single method copies
' the activity's properties into fixed "ACTIVITY ..." columns and summarizes how invitees answered
' the invitation, using the organizer-side instances of the same activity. Depending on its flags
' and arguments, it also adds values taken from the activity's contacts, from two custom
' sub-entities, from the first linked opportunity and from the first linked history. Rich text is
' turned into plain text through the RichTextBox the caller passes in. All writes happen between
' BeginEdit and EndEdit, and most optional sections absorb their own errors so that one bad field
' does not stop the rest of the row.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Invitee
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.Activities
Imports Gallanex.Common.Toolkit
Imports System.Data
Imports Vista = Gallanex.Common.Toolkit.Vista
Imports Act.Framework.ActivityResources
Imports Act.Framework.Companies
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports DateString = Gallanex.Common.Classes.DateString
Imports Gallanex.Common.Classes.Binding
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities

Partial Public Class Activities

    ''' <summary>
    ''' Every "ACTIVITY ..." column written below must exist in cRow's table, because those writes
    ''' are not checked; a missing column raises an error that the outer Catch rethrows to the
    ''' caller. Optional columns such as ActivityStatus, ACTActivity and ACTIVITY DetailsIcon are
    ''' written only when present. sDataMembers is searched as plain text. HourFormat is passed
    ''' straight to DateString.GetFormattedTime.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, ByRef cActivity As Act.Framework.Activities.Activity, ByVal lShowActColorRules As Boolean, ByVal m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, ByVal ProjectSubEntity As CustomSubEntityGallanex, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, ByVal EntityManagerActivityEntended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer, ByVal lPullOpportunities As Boolean, ByVal lPullHistories As Boolean)
        Try
            ' BeginEdit holds the changes on the row until the EndEdit at the end of the method.
            cRow.BeginEdit()
            ' Looking up a DataColumnCollection by name returns Nothing when there is no such
            ' column, so this test makes the column optional.
            If Not (cRow.Table.Columns("ACTActivity")) Is Nothing Then
                cRow.Item("ACTActivity") = cActivity
            End If
            If Not (cRow.Table.Columns("ActivityStatus")) Is Nothing Then
                ' UnScheduled is the default and stays in place unless more than one matching
                ' instance is found below.
                cRow.Item("ActivityStatus") = ActStatus.UnScheduled
                ' Both conditions are evaluated, since And does not short-circuit. The summary is
                ' worked out only when someone besides the logged-in user takes part and more than
                ' one contact is attached.
                If Not cActivity.IsLoggedUserOnlyParticipant And cActivity.ContactCount > 1 Then
                    'If the activity is anytype of Inviation/Meeting with participants
                    Dim cActivityList As Act.Framework.Activities.ActivityList = Nothing
                    ' Fetches every instance that shares this ActivityId, using the Organizer
                    ' restriction. The loop below counts the invitation state of each instance.
                    cActivityList = GetActivityListByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.Organizer)
                    ' iCalc is the instance count minus one, and each branch below compares
                    ' against it.
                    Dim iCalc As Integer = cActivityList.Count - 1
                    Dim iActivityStatus As Integer = AcceptanceStatus.UnKnown
                    If cActivityList.Count > 1 Then
                        Dim iNonRespondents As Integer = 0
                        Dim iAccepts As Integer = 0
                        Dim iTentatives As Integer = 0
                        Dim iDeclines As Integer = 0
                        Dim lAllNonRespondants As Boolean = False
                        Dim lPartiallyDeclines As Boolean = False
                        Dim lAllDeclines As Boolean = False
                        Dim lAllAccepts As Boolean = False
                        Dim lSomeAccepts As Boolean = False
                        For Each cActivityCount As Act.Framework.Activities.Activity In cActivityList
                            ' An invitation status other than these four is not counted in any
                            ' total.
                            Select Case cActivityCount.InvitationStatus
                                Case ActivityInvitationStatus.NotResponded
                                    iNonRespondents += 1
                                Case ActivityInvitationStatus.Accepted
                                    iAccepts += 1
                                Case ActivityInvitationStatus.Declined
                                    iDeclines += 1
                                Case ActivityInvitationStatus.Tentative
                                    iTentatives += 1
                            End Select
                        Next
                        ' Takes one instance off the non-respondent total before the comparisons.
                        ' If no instance was NotResponded, the total becomes -1.
                        iNonRespondents -= 1
                        ' Example with 3 instances, all NotResponded: the count is 3, then 2 after
                        ' the subtraction, and iCalc is 2, so NonRespondents is chosen. Example
                        ' with 4 instances, one NotResponded, two Accepted and one Declined:
                        ' non-respondents drop to 0, and iCalc is 3, which matches neither 0 nor
                        ' the tentative count of 0. The next three tests fail, and 3 = 2 + 1
                        ' selects All.
                        If iCalc = iNonRespondents Then
                            iActivityStatus = AcceptanceStatus.NonRespondents
                        ElseIf iCalc = iTentatives Then
                            iActivityStatus = AcceptanceStatus.Tentative
                        ElseIf iNonRespondents > 0 And iAccepts = 0 And iDeclines = 0 Then
                            iActivityStatus = AcceptanceStatus.AllNonRespondents
                        ElseIf iNonRespondents > 0 And (iAccepts <> 0 Or iDeclines <> 0) Then
                            iActivityStatus = AcceptanceStatus.PartiallyNonRespondents
                        ElseIf iTentatives > 0 And (iAccepts <> 0 Or iDeclines <> 0) Then
                            iActivityStatus = AcceptanceStatus.PartiallyTentative
                        ElseIf iCalc = iAccepts + iDeclines Then
                            iActivityStatus = AcceptanceStatus.All
                        Else
                            iActivityStatus = AcceptanceStatus.UnKnown
                        End If
                        ' The column receives the integer value of the chosen AcceptanceStatus.
                        cRow.Item("ActivityStatus") = iActivityStatus
                    End If
                End If
            End If
            ' Joins the contact display names with ", " (for example "Ann Lee, Bob Ray"). The
            ' result is stored later as ACTIVITY ScheduledWith.
            Dim sContactDisplayNames As String = String.Empty
            For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                If sContactDisplayNames = String.Empty Then
                    sContactDisplayNames = cActivityContact.DisplayName
                Else
                    sContactDisplayNames += ", " & cActivityContact.DisplayName
                End If
            Next
            '--------------------------Custom Fields Contact
            If lPullContactFields Then
                Dim cGridExColumn1 As GridEXColumn
                ' A column is processed when it is visible or when its DataMember appears anywhere
                ' inside sDataMembers. Because this is a substring search, a short DataMember can
                ' also match part of a longer entry.
                For Each cGridExColumn1 In m_Grid.RootTable.Columns
                    If cGridExColumn1.Visible Or sDataMembers.IndexOf(cGridExColumn1.DataMember) > -1 Then
                        ' The accumulator is created once per column and shared by all of the
                        ' activity's contacts. Multi-contact values therefore build up joined with
                        ' commas, and the cell is rewritten after each contact with the text
                        ' gathered so far.
                        Dim sCustomValueToWrite As String = String.Empty
                        For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                            If cGridExColumn1.DataMember.ToString.StartsWith("FLD_CUSTOM ") Then
                                Dim cContact As Contact = Activities.GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)
                                ' The text after the "FLD_CUSTOM " prefix is upper-cased, so
                                ' "Groups" and "GROUPS" both match. Any other suffix adds nothing,
                                ' and the cell becomes DBNull if nothing has been gathered yet.
                                Select Case cGridExColumn1.DataMember.Substring("FLD_CUSTOM ".Length).ToUpper
                                    Case "GROUPS"
                                        For Each cGroup As Group In HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing)
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cGroup.Name
                                        Next
                                    Case "COMPANIES"
                                        For Each cCompany As Company In HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing)
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cCompany.Name
                                        Next
                                    Case "ACTIVITIES"
                                        ' Adds one entry per activity of the contact, using its
                                        ' type text, so repeated types show up repeatedly.
                                        For Each cActivityActivities As Activity In HostFramework.Activities.GetActivitiesForContact(cContact, FirstInstanceRestriction.None)
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cActivityActivities.Type.ToString
                                        Next
                                    Case "HISTORIES"
                                        For Each cHistoryInstance As Act.Framework.Histories.History In HostFramework.Histories.GetHistories(Nothing, cContact)
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cHistoryInstance.Regarding
                                        Next
                                    Case "NOTES"
                                        For Each cNoteInstance As Act.Framework.Notes.Note In HostFramework.Notes.GetNotes(Nothing, cContact)
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cNoteInstance.NoteText
                                        Next
                                End Select
                                ' Write failures in this branch are ignored, such as a missing
                                ' column or a value the column type cannot hold, and the loop
                                ' continues.
                                Try
                                    If sCustomValueToWrite = String.Empty Then
                                        cRow.Item(cGridExColumn1.DataMember) = DBNull.Value
                                    Else
                                        cRow.Item(cGridExColumn1.DataMember) = sCustomValueToWrite
                                    End If
                                Catch ex As Exception
                                End Try
                            ElseIf cGridExColumn1.DataMember.ToString.StartsWith("WEB_SERVICE ") Then
                                Try
                                    ' Unlike the other branches, errors here are rethrown. They
                                    ' pass through the outer Catch and abort the whole row.
                                    Dim cContact As Contact = Activities.GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)
                                    Dim Zip As String = String.Empty
                                    ' Reads the business postal code through the contact's field
                                    ' collection, passing True as the second argument.
                                    Zip = CType(cContact.Fields.Item("TBL_CONTACT.BUSINESS_POSTALCODE", True), String)
                                    ' A non-empty postal code gives "none" only while lws_Gallanex
                                    ' is False. Otherwise the value stays empty and the cell
                                    ' becomes DBNull. An empty or missing code gives "n/a".
                                    If Not Zip Is Nothing And Zip <> String.Empty Then
                                        If Not lws_Gallanex Then
                                            sCustomValueToWrite = "none"
                                        End If
                                    Else
                                        sCustomValueToWrite = "n/a"
                                    End If
                                    If sCustomValueToWrite = String.Empty Then
                                        cRow.Item(cGridExColumn1.DataMember) = DBNull.Value
                                    Else
                                        Try
                                            cRow.Item(cGridExColumn1.DataMember) = sCustomValueToWrite
                                        Catch
                                        End Try
                                    End If
                                Catch ex As Exception
                                    Throw ex
                                End Try
                            ElseIf cGridExColumn1.DataMember.ToString.StartsWith("CONTACT ") Then
                                ' The descriptor is looked up from the full DataMember text. When
                                ' none is found, this column is left untouched for this contact.
                                Dim cContactFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(cGridExColumn1.DataMember, HostFramework)
                                If Not cContactFieldDescriptor Is Nothing Then
                                    Dim cFieldValue As String
                                    Dim cContact As Contact = Activities.GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)
                                    ' Image values are stored as they are, without joining. With
                                    ' several contacts, the last contact's image is the one that
                                    ' stays.
                                    If cContactFieldDescriptor.ACTFieldType = Database.FieldDataType.Image Then
                                        Try
                                            cRow.Item(cGridExColumn1.DataMember) = cContactFieldDescriptor.GetValue(cContact)
                                        Catch
                                        End Try
                                    Else
                                        ' Example: contacts whose field values are "Boston" and
                                        ' "Denver" leave "Boston,Denver" in the cell after the
                                        ' second contact.
                                        cFieldValue = CStr(cContactFieldDescriptor.GetValue(cContact))
                                        If Not cFieldValue Is Nothing Then
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & cContactFieldDescriptor.GetValue(cContact).ToString
                                        Else
                                            sCustomValueToWrite &= IIf(sCustomValueToWrite = String.Empty, "", ",") & String.Empty
                                        End If
                                        Try
                                            ' Only CONTACT columns are created on demand. A new
                                            ' DataColumn made from just a name holds strings.
                                            If cRow.Table.Columns.Item(cGridExColumn1.DataMember) Is Nothing Then
                                                Dim col As New DataColumn(cGridExColumn1.DataMember)
                                                cRow.Table.Columns.Add(col)
                                            End If
                                            If sCustomValueToWrite = String.Empty Then
                                                cRow.Item(cGridExColumn1.DataMember) = DBNull.Value
                                            Else
                                                cRow.Item(cGridExColumn1.DataMember) = sCustomValueToWrite
                                            End If
                                        Catch ex As Exception
                                            ' If the write fails, DBNull is stored instead. An
                                            ' error raised by this fallback write goes to the
                                            ' outer Catch.
                                            cRow.Item(cGridExColumn1.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            '----------------------------------------------------
            cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
            ' These writes use fixed column names and run for every activity. Their order matters
            ' where a later write replaces an earlier one, as with EndTime and IsRecurringEvent
            ' below.
            cRow.Item("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow.Item("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
            cRow.Item("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow.Item("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            ' The banner colour is stored as its ARGB integer rather than as a Color.
            cRow.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            cRow.Item("ACTIVITY IsCleared") = cActivity.IsCleared
            cRow.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            cRow.Item("ACTIVITY CreateDate") = cActivity.CreateDate
            cRow.Item("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
            cRow.Item("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
            cRow.Item("ACTIVITY ContactCount") = cActivity.ContactCount
            cRow.Item("ACTIVITY Duration") = cActivity.Duration
            ' The value is divided by 10,000,000 and then by 60. For example, 18,000,000,000
            ' becomes 1,800 and then 30.
            cRow.Item("ACTIVITY DurationValue") = CDbl(cActivity.DurationValue / 10000000) / 60
            cRow.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
            cRow.Item("ACTIVITY EditDate") = cActivity.EditDate
            cRow.Item("ACTIVITY EndTime") = cActivity.EndTime
            cRow.Item("ACTIVITY EventName") = cActivity.EventName
            cRow.Item("ACTIVITY ExternalId") = cActivity.ExternalId
            cRow.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
            cRow.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString()
            cRow.Item("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
            cRow.Item("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
            cRow.Item("ACTIVITY IsEvent") = cActivity.IsEvent
            cRow.Item("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
            cRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRow.Item("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
            cRow.Item("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
            cRow.Item("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
            cRow.Item("ACTIVITY IsPrivate") = cActivity.IsPrivate
            cRow.Item("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless
            cRow.Item("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent
            cRow.Item("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRow.Item("ACTIVITY IsTimeless") = cActivity.IsTimeless
            ' Timeless activities get fixed times on their day: OccurTime is 00:00:01 and
            ' OccurEndTime is 00:05:00. Both time text columns get the literal "TimeLess".
            If cActivity.IsTimeless Then
                cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
                ' Replaces the EndTime value written a few lines earlier, pushing it one second
                ' later.
                cRow.Item("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow.Item("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)
                cRow.Item("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow.Item("ACTIVITY TimeString") = "TimeLess"
            Else
                cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                ' Produces "start - end [duration]", with each time taken from ToShortTimeString
                ' and then reformatted according to HourFormat.
                cRow.Item("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                cRow.Item("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
            End If
            cRow.Item("ACTIVITY Location") = cActivity.Location
            cRow.Item("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
            cRow.Item("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRow.Item("ACTIVITY OriginalTime") = cActivity.OriginalTime
            cRow.Item("ACTIVITY Priority") = cActivity.Priority.ToString
            cRow.Item("ACTIVITY PriorityId") = cActivity.PriorityId
            cRow.Item("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow.Item("ACTIVITY PrioritySortId") = cActivity.PrioritySortId
            cRow.Item("ACTIVITY RecurDay") = cActivity.RecurDay
            cRow.Item("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString
            cRow.Item("ACTIVITY RecurEndDate") = cActivity.RecurEndDate
            cRow.Item("ACTIVITY RecurFreq") = cActivity.RecurFreq
            ' Comparing with Nothing checks against the default value of RecurFreq. Any other
            ' value forces IsRecurringEvent to True, replacing the value written from the activity
            ' above.
            If Not cActivity.RecurFreq = Nothing Then
                cRow.Item("ACTIVITY IsRecurringEvent") = True
            End If
            cRow.Item("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
            cRow.Item("ACTIVITY RecurMonth") = cActivity.RecurMonth
            cRow.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
            ' Starts with UnAssignedResourceText, which the first resource name replaces. Later
            ' names are appended after a comma, so an activity with no resources keeps the
            ' placeholder text.
            Dim sResourceText As String = UnAssignedResourceText
            For Each cActivityResource As Act.Framework.ActivityResources.ActivityResource In cActivity.GetActivityResourcesFromDB
                If sResourceText = UnAssignedResourceText Then
                    sResourceText = cActivityResource.Name
                Else
                    sResourceText += "," & cActivityResource.Name
                End If
            Next
            cRow.Item("ACTIVITY Resources") = sResourceText
            cRow.Item("ACTIVITY Regarding") = cActivity.Regarding
            cRow.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow.Item("ACTIVITY ScheduledWith") = sContactDisplayNames
            cRow.Item("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow.Item("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRow.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow.Item("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
            cRow.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString
            cRow.Item("ACTIVITY StartTime") = cActivity.StartTime
            Dim caGregorianCalendar As New System.Globalization.GregorianCalendar
            ' Weeks start on Monday, and week 1 is the week that contains January 1. If January 1
            ' falls on a Sunday, that day is week 1 and the following Monday starts week 2.
            cRow.Item("ACTIVITY StartTimeWeek") = caGregorianCalendar.GetWeekOfYear(cActivity.OccurTime, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
            cRow.Item("ACTIVITY Type") = cActivity.Type.ToString
            cRow.Item("ACTIVITY TypeId") = cActivity.TypeId
            cRow.Item("ACTIVITY TypeImage") = cActivity.TypeImage.ToString
            cRow.Item("ACTIVITY TypeName") = cActivity.TypeName
            cRow.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
            Try
                ' Details are flattened from RTF through the shared RichTextBox. DetailsIcon, when
                ' that column exists, records whether any text remained. A failure here leaves
                ' both columns as they were and the rest of the row continues.
                cRow.Item("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
                If Not cRow.Table.Columns("ACTIVITY DetailsIcon") Is Nothing Then
                    If cRow.Item("ACTIVITY Details") = String.Empty Then
                        cRow.Item("ACTIVITY DetailsIcon") = False
                    Else
                        cRow.Item("ACTIVITY DetailsIcon") = True
                    End If
                End If
            Catch ex As Exception
                'Do not fail something!
            End Try
            '----------------------------------------------------
            '------------------------Project Subentity--
            Try
                ' Nothing is written unless both the sub-entity and its manager are supplied.
                ' Columns are named "<ManagedEntity name> <field DisplayName>", and only columns
                ' that already exist are filled.
                If Not ProjectSubEntity Is Nothing And Not EntityManagerProject Is Nothing Then
                    Dim ProjectCustomEntityFieldDescriptors As CustomEntityFieldDescriptor()
                    ProjectCustomEntityFieldDescriptors = EntityManagerProject.GetCustomEntityFieldDescriptors()
                    For Each cCustomEntityFieldDescriptor As CustomEntityFieldDescriptor In ProjectCustomEntityFieldDescriptors
                        If Not cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & cCustomEntityFieldDescriptor.DisplayName) Is Nothing Then
                            Dim cCustomValue As Object = cCustomEntityFieldDescriptor.GetValue(ProjectSubEntity)
                            If Not cCustomValue Is Nothing Then
                                Try
                                    ' Memo fields hold rich text, so they are converted to plain
                                    ' text before storing. Other field types are stored as the
                                    ' descriptor returns them.
                                    If cCustomEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                        cRow.Item(EntityManagerProject.ManagedEntity.Name & " " & cCustomEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(CStr(cCustomEntityFieldDescriptor.GetValue(ProjectSubEntity)), RTFBox)
                                    Else
                                        cRow.Item(EntityManagerProject.ManagedEntity.Name & " " & cCustomEntityFieldDescriptor.DisplayName) = cCustomEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                    End If
                                Catch ex As Exception
                                    'Catch type of items that cant be added simply
                                End Try
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                'do not fail if not supported exist
            End Try
            '----------------------------------------------------
            '------------------------Activity Extended Subentity--
            Try
                If Not ActivityEntendedSubEntity Is Nothing And Not EntityManagerActivityEntended Is Nothing Then
                    Dim ProjectCustomEntityFieldDescriptors As CustomEntityFieldDescriptor()
                    ProjectCustomEntityFieldDescriptors = EntityManagerActivityEntended.GetCustomEntityFieldDescriptors()
                    For Each cCustomEntityFieldDescriptor As CustomEntityFieldDescriptor In ProjectCustomEntityFieldDescriptors
                        ' Unlike the project block, this block does not check that the column
                        ' exists. Writing to a missing column raises an error that the inner Catch
                        ' absorbs, so that field is skipped.
                        Dim cCustomValue As Object = cCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                        If Not cCustomValue Is Nothing Then
                            Try
                                If cCustomEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " & cCustomEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(CStr(cCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)), RTFBox)
                                Else
                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " & cCustomEntityFieldDescriptor.DisplayName) = cCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                End If
                            Catch ex As Exception
                                'Catch type of items that cant be added simply
                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception
                'do not fail if not supported exist
            End Try
            '----------------------------------------------------
            Try
                If lPullOpportunities Then
                    ' Only the first opportunity in the list is copied into the row. It is copied
                    ' by the Opportunities helper, which is given an empty data-member list and
                    ' True for all of its option flags.
                    Dim oOpportunityList As OpportunityList = GetOpportunities(HostFramework, cActivity)
                    If Not oOpportunityList Is Nothing Then
                        If oOpportunityList.Count > 0 Then Opportunities.PopulateOpportunityRowGridExMutable(HostFramework, cRow, oOpportunityList(0), m_Grid, "", RTFBox, True, True, True, True, True, True, True)
                    End If
                End If
            Catch ex As Exception
                'Do not fail if a problem occurs
            End Try
            Try
                If lPullHistories Then
                    ' Only the first history linked to the activity is used.
                    If HostFramework.Histories.GetHistories(cActivity).Count > 0 Then
                        Dim cHistory As History = HostFramework.Histories.GetHistories(cActivity)(0)
                        cRow.Item("HISTORY Type") = cHistory.HistoryType.ClearType.ToString
                        cRow.Item("HISTORY Type Description") = cHistory.HistoryType.Description
                        cRow.Item("HISTORY Details") = RTF.ConvertRTFtoTXT(cHistory.Details, RTFBox)
                        cRow.Item("HISTORY CreateDate") = cHistory.CreateDate
                        cRow.Item("HISTORY CreateUserName") = cHistory.CreateUserName
                        cRow.Item("HISTORY Regarding") = RTF.ConvertRTFtoTXT(cHistory.Regarding, RTFBox)
                        ' A descriptor whose DisplayName matches one of the fixed HISTORY columns
                        ' written above replaces that value. Columns not present in the table are
                        ' skipped.
                        For Each cHistoryFieldDescriptor As HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors()
                            If Not cRow.Table.Columns("HISTORY " & cHistoryFieldDescriptor.DisplayName) Is Nothing Then
                                ' Memo fields and the "Details" field are turned from RTF into
                                ' plain text.
                                If cHistoryFieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Or cHistoryFieldDescriptor.DisplayName = "Details" Then
                                    cRow.Item("HISTORY " & cHistoryFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(CStr(cHistoryFieldDescriptor.GetValue(cHistory)), RTFBox)
                                ElseIf cHistoryFieldDescriptor.DisplayName = "Size" Then
                                    ' The Size value is stored as text.
                                    cRow.Item("HISTORY " & cHistoryFieldDescriptor.DisplayName) = cHistoryFieldDescriptor.GetValue(cHistory).ToString
                                Else
                                    cRow.Item("HISTORY " & cHistoryFieldDescriptor.DisplayName) = cHistoryFieldDescriptor.GetValue(cHistory)
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' History errors are logged under this tag and not rethrown, so the row is still
                ' finished.
                LogError.Write(ex, "GetGridexColumnText:Visible:HISTORY")
            End Try
            ' EndEdit is reached only when every step above has either finished or absorbed its
            ' own error.
            cRow.EndEdit()
        Catch ex As Exception
            ' Any error that escaped the inner handlers is passed on to the caller.
            Throw ex
        End Try
    End Sub

End Class
