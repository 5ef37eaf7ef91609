' Fills one DataRow of a Janus GridEX grid from an ACT activity, combining the activity's own
' properties with data pulled from its contacts, custom sub-entities, a linked opportunity and a
' history. The row is opened with BeginEdit and closed with EndEdit. In between, it sets a sharing
' status worked out from the activity's instances, builds per-column contact text for visible or
' requested grid columns, writes the fixed "ACTIVITY ..." columns, then fills optional sections.
' Memo text in every section goes through RTF.ConvertMEMOtoASC with the shared RTFBox, and times
' are formatted with HourFormat. Each optional section catches its own errors, while a failure in
' the fixed columns or the web-service branch reaches the outer handler and is rethrown.
Imports Act.Shared.Collections
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Packages
Imports Act.UI
Imports Act.UI.Controls
Imports System.DateTime
Imports Gallanex.Common.Utilities
Imports System.Web.UI.WebControls

Imports Janus.Windows.UI
Imports Act.Framework.ActivityResources
Imports System.Text.RegularExpressions



Partial Public Class Activities

    ''' <summary>
    ''' Builds the cell values by column name, so the caller's table must already hold the fixed
    ''' "ACTIVITY ..." columns. Contact, custom-entity and HISTORY columns are written only when
    ''' present, except CONTACT columns, which are added on demand. The lPull flags decide which
    ''' optional sections run, and sDataMembers names extra hidden columns to fill.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As ActApplication,
                                                HostFramework As ActFramework,
                                                ByRef cRow As DataRow,
                                                ByRef cActivity As Activity,
                                                ByVal lShowActColorRules As Boolean,
                                                ByVal m_Grid As Janus.Windows.GridEX.GridEX,
                                                sDataMembers As String,
                                                ByVal lPullContactFields As Boolean,
                                                ProjectSubEntity As CustomSubEntityGallanex,
                                                ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex,
                                                ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                ByVal RTFBox As System.Windows.Forms.RichTextBox,
                                                HourFormat As Integer,
                                                ByVal lPullOpportunities As Boolean,
                                                ByVal lPullHistories As Boolean)
        Try
            ' Opens an edit on the row so that all the assignments below are committed together by
            ' EndEdit at the end.
            cRow.BeginEdit()
            ' When the table has an ACTActivity column, the activity object itself is kept in the
            ' row beside the flattened values.
            If cRow.Table.Columns("ACTActivity") IsNot Nothing Then
                cRow("ACTActivity") = cActivity
            End If
            If cRow.Table.Columns("ActivityStatus") IsNot Nothing Then
                ' Pending is the default, and it stays when the activity is not shared or when the
                ' instance lookup returns at most one entry.
                cRow("ActivityStatus") = App.ActivityStatus.Pending
                If Not cActivity.IsLoggedUserOnlyParticipant And cActivity.ContactCount > 1 Then 'Only check activity status if it is shared (more than one contact and user is not only participant)
                    Dim cInstances As ActivityList = Nothing
                    ' The returned list is read as one entry per instance of this activity. cCount
                    ' is every entry but one, and the loop below tallies them by invitation
                    ' status.
                    cInstances = GetActivityListByGuid(HostFramework, cActivity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.Yes)
                    Dim cCount As Integer = cInstances.Count - 1
                    Dim cActivityStatus As Integer = 0
                    If cInstances.Count > 1 Then
                        Dim nNewCount As Integer = 0
                        Dim nOldCount As Integer = 0
                        Dim nAcceptedCount As Integer = 0
                        Dim nDeclinedCount As Integer = 0
                        Dim lNew As Boolean = False
                        Dim lOld As Boolean = False
                        Dim lAcceptedCycle As Boolean = False
                        Dim lDeclinedCycle As Boolean = False
                        Dim lDelegatedCycle As Boolean = False
                        ' Statuses other than the four counted ones add to no counter but still
                        ' count in cCount, which is what makes the UpdatedCompleted branch
                        ' reachable.
                        For Each cInstance As Act.Framework.Activities.Activity In cInstances
                            Select Case cInstance.InvitationStatus
                                Case ActivityInvitationStatus.New
                                    nNewCount = nNewCount + 1
                                Case ActivityInvitationStatus.InCalendar
                                    nOldCount = nOldCount + 1
                                Case ActivityInvitationStatus.Accepted
                                    nAcceptedCount = nAcceptedCount + 1
                                Case ActivityInvitationStatus.Declined
                                    nDeclinedCount = nDeclinedCount + 1
                            End Select
                        Next
                        ' One New entry is discounted before comparing. For example, four
                        ' instances that are all New give nNewCount 3, which equals cCount 3, so
                        ' the status is NeverUpdated. With no New instances nNewCount becomes -1,
                        ' so neither nNewCount > 0 branch can match.
                        nNewCount = nNewCount + -1
                        'Never updated - if the original was never accepted or declined and since all the instances are P or N and more than the original
                        If cCount = nNewCount Then
                            cActivityStatus = App.ActivityStatus.NeverUpdated 'Never Updated
                        ElseIf cCount = nOldCount Then
                            ' For example, four instances where three are InCalendar and one has
                            ' another status give nOldCount 3, which equals cCount, so the status
                            ' is Accepted.
                            cActivityStatus = App.ActivityStatus.Accepted 'Every activity was accepted so it is in the calendar
                        ElseIf nNewCount > 0 And nAcceptedCount = 0 And nDeclinedCount = 0 Then
                            cActivityStatus = App.ActivityStatus.PendingProposedChanges  'The organizer created and delegated one at a time and one or more new has not been accepted or declined
                        ElseIf nNewCount > 0 And (nAcceptedCount <> 0 Or nDeclinedCount <> 0) Then
                            cActivityStatus = App.ActivityStatus.PendingUpdatedPartiallyCompleted 'The organizer created one at a time the original was accepted and one or more new has not been accepted or declined
                        ElseIf nOldCount > 0 And (nAcceptedCount <> 0 Or nDeclinedCount <> 0) Then
                            cActivityStatus = App.ActivityStatus.UpdatedPartiallyCompleted 'the original has been sent but one or more instances have not been accepted or declined
                        ElseIf cCount = nAcceptedCount + nDeclinedCount Then
                            ' For example, three instances with one New, one Accepted and one
                            ' Declined give nNewCount 0 and nOldCount 0. The earlier branches all
                            ' fail, and cCount 2 equals 1 + 1, so the status is UpdatedCompleted.
                            cActivityStatus = App.ActivityStatus.UpdatedCompleted 'All but one instance have been accepted or declined and the original instance has to be inCalendar
                        Else
                            cActivityStatus = App.ActivityStatus.Pending
                        End If

                        cRow("ActivityStatus") = cActivityStatus
                    End If
                End If

            End If


            ' Attendee display names are joined with ", " and later written to ScheduledWith. If
            ' there are no contacts the cell stays empty.
            Dim cAttendees As String = String.Empty

            For Each cContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                If cAttendees = String.Empty Then
                    cAttendees = cContact.DisplayName
                Else
                    cAttendees = cAttendees & ", " & cContact.DisplayName
                End If
            Next


            If lPullContactFields Then

                For Each cColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
                    ' Hidden columns are filled only when their DataMember appears as text
                    ' anywhere inside sDataMembers, so that string is matched as a plain
                    ' substring, not as a list.
                    If cColumn.Visible Or sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                        ' cText is reset for each column but not for each contact, so values from
                        ' every contact of the activity build up in one comma-separated cell.
                        Dim cText As String = String.Empty

                        For Each cContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                            ' The column's DataMember prefix chooses the source: "FLD_CUSTOM " for
                            ' related-record lists, "WEB_SERVICE " for postal-code lookups, and
                            ' "CONTACT " for contact fields. Any other column is left untouched.
                            If cColumn.DataMember.ToString.StartsWith("FLD_CUSTOM ") Then
                                Dim cCurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, HostFramework, cContact.Key.ToString, False)
                                ' The text after the prefix is matched case-insensitively. For
                                ' example, "FLD_CUSTOM groups" selects the GROUPS branch.
                                ' Unmatched names add nothing, so that cell becomes DBNull.
                                Select Case cColumn.DataMember.Substring("FLD_CUSTOM ".Length).ToUpper
                                    Case "GROUPS"
                                        For Each cGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroupsByStaticContact(cCurrentContact, Nothing)
                                            ' The IIf inserts a comma only once cText already
                                            ' holds text, so two groups A and B give "A,B".
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cGroup.Name
                                        Next
                                    Case "COMPANIES"
                                        For Each cCompany As Act.Framework.Companies.Company In HostFramework.Companies.GetCompaniesByStaticContact(cCurrentContact, Nothing)
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cCompany.Name
                                        Next
                                    Case "ACTIVITIES"
                                        For Each cActivity2 As Activity In HostFramework.Activities.GetActivitiesForContact(cCurrentContact, FirstInstanceRestriction.No)
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cActivity2.Type.ToString
                                        Next
                                    Case "HISTORIES"
                                        ' GetHistories takes an array of sort criteria. A
                                        ' one-element array is filled from the ArrayList, giving
                                        ' the contact's histories in ascending creation-date
                                        ' order.
                                        Dim cSorts(0) As Act.Framework.Histories.HistorySortCriteria
                                        Dim cArrayList As New ArrayList

                                        Dim cFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor = Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                                        Dim cSortcriteriaSpec As New Act.Framework.Histories.HistorySortCriteria(cFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                                        cArrayList.Add(cSortcriteriaSpec)
                                        cArrayList.CopyTo(cSorts)
                                        For Each cHistory As Act.Framework.Histories.History In HostFramework.Histories.GetHistories(cSorts, cCurrentContact)
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cHistory.Regarding
                                        Next
                                    Case "NOTES"
                                        For Each cNote As Act.Framework.Notes.Note In HostFramework.Notes.GetNotes(Nothing, cCurrentContact)
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cNote.NoteText
                                        Next
                                End Select

                                ' The cell is rewritten after every contact, so the last write
                                ' holds the joined text for all contacts. A failed assignment,
                                ' such as a missing column, is ignored.
                                Try
                                    If cText = String.Empty Then
                                        cRow(cColumn.DataMember) = DBNull.Value
                                    Else
                                        cRow(cColumn.DataMember) = cText
                                    End If
                                Catch ex As Exception

                                End Try

                            ElseIf cColumn.DataMember.ToString.StartsWith("WEB_SERVICE ") Then
                                ' Unlike the other branches, any error here is rethrown. That also
                                ' passes through the outer handler and abandons the whole row
                                ' before EndEdit.
                                Try
                                    Dim cCurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, HostFramework, cContact.Key.ToString, False)
                                    Dim cPostalCode As String = String.Empty
                                    ' The business postal code of each contact decides the text
                                    ' written for WEB_SERVICE columns.
                                    cPostalCode = cCurrentContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                                    If cPostalCode IsNot Nothing And Not cPostalCode Is String.Empty Then

                                        If lws_Gallanex Then

                                        Else
                                            ' With a postal code present and lws_Gallanex off, the
                                            ' contact contributes the fixed text "none".
                                            cText = "none"
                                        End If

                                        If lws_External_ripedev Then

                                        End If



                                    Else
                                        ' A contact without a postal code gives "n/a". Because
                                        ' cText is overwritten rather than appended, the value
                                        ' from the last contact is the one that stays.
                                        cText = "n/a"

                                    End If

                                    If cText = String.Empty Then
                                        cRow(cColumn.DataMember) = DBNull.Value
                                    Else
                                        Try
                                            cRow(cColumn.DataMember) = cText
                                        Catch ex As Exception

                                        End Try

                                    End If
                                Catch exWebService As Exception
                                    Throw exWebService
                                End Try
                            ElseIf cColumn.DataMember.ToString.StartsWith("CONTACT ") Then
                                ' The whole DataMember, including the "CONTACT " prefix, is passed
                                ' to the descriptor lookup. Columns it cannot resolve are skipped
                                ' and keep their earlier value.
                                Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                                If cFieldDescriptor IsNot Nothing Then

                                    Dim cCurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, HostFramework, cContact.Key.ToString, False)

                                    ' DateTime fields are stored as typed values, not joined text,
                                    ' so with several contacts the last contact's date is what
                                    ' remains. Assignment errors are ignored.
                                    If cFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                                        Try
                                            cRow(cColumn.DataMember) = cFieldDescriptor.GetValue(cCurrentContact)

                                        Catch ex As Exception

                                        End Try
                                    Else
                                        ' For non-date fields an empty value still adds its
                                        ' separator. For example, contact values "A" then Nothing
                                        ' give "A,", while Nothing then "B" gives "B".
                                        Dim cValue As String = cFieldDescriptor.GetValue(cCurrentContact)
                                        If cValue IsNot Nothing Then
                                            cText = cText & IIf(cText = String.Empty, "", ",") & cFieldDescriptor.GetValue(cCurrentContact).ToString
                                        Else
                                            cText = cText & IIf(cText = String.Empty, "", ",") & String.Empty
                                        End If
                                        Try
                                            ' CONTACT columns are created on the row's table when
                                            ' missing, so later rows built from the same table
                                            ' find them in place.
                                            If cRow.Table.Columns(cColumn.DataMember) Is Nothing Then
                                                Dim cNewColumn As New DataColumn(cColumn.DataMember)
                                                cRow.Table.Columns.Add(cNewColumn)
                                            End If
                                            If cText = String.Empty Then
                                                cRow(cColumn.DataMember) = DBNull.Value
                                            Else
                                                cRow(cColumn.DataMember) = cText
                                            End If
                                        Catch ex As Exception
                                            ' On any failure writing the joined text, the cell is
                                            ' cleared to DBNull instead of keeping a partial
                                            ' value.
                                            cRow(cColumn.DataMember) = DBNull.Value
                                        End Try

                                    End If

                                End If
                            End If
                        Next

                    End If
                Next
            End If
            ' From here on, columns are written without checking that they exist. A missing one
            ' raises, and the outer handler rethrows it, so the caller's table must define all of
            ' these.
            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId

            cRow("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId

            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue

            cRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            ' The banner colour is stored as its ARGB integer rather than as a Color.
            cRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            cRow("ACTIVITY IsCleared") = cActivity.IsCleared
            cRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString

            cRow("ACTIVITY CreateDate") = cActivity.CreateDate

            cRow("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
            cRow("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
            cRow("ACTIVITY ContactCount") = cActivity.ContactCount


            cRow("ACTIVITY Duration") = cActivity.Duration
            ' DurationValue is in ticks (10,000,000 per second), so the division gives minutes and
            ' the next line gives hours. For example, 54,000,000,000 ticks gives 90 minutes and
            ' 1.5 hours.
            cRow("ACTIVITY DurationValue") = cActivity.DurationValue / TimeSpan.TicksPerSecond / 60
            cRow("ACTIVITY DurationValueHours") = cActivity.DurationValue / TimeSpan.TicksPerSecond / 60 / 60
            cRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp

            cRow("ACTIVITY EditDate") = cActivity.EditDate
            cRow("ACTIVITY EndTime") = cActivity.EndTime
            cRow("ACTIVITY EventName") = cActivity.EventName

            cRow("ACTIVITY ExternalId") = cActivity.ExternalId

            cRow("ACTIVITY HasAttachment") = cActivity.HasAttachment

            cRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString

            cRow("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
            cRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed

            cRow("ACTIVITY IsEvent") = cActivity.IsEvent
            cRow("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
            cRow("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRow("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer()
            cRow("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance()

            cRow("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance()
            cRow("ACTIVITY IsPrivate") = cActivity.IsPrivate()
            cRow("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless()
            cRow("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent()
            cRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRow("ACTIVITY IsTimeless") = cActivity.IsTimeless
            ' Timeless activities get a short fixed span at the very start of their day. OccurTime
            ' is midnight plus 1 second and OccurEndTime is midnight plus 300 seconds, while
            ' EndTime gains 1 second and StartTime 1 minute.
            If cActivity.IsTimeless Then
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(60 * 5)
                cRow("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)

                cRow("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow("ACTIVITY TimeString") = "TimeLess"
            Else
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                ' Both time strings format the start and end times through
                ' DateString.GetFormattedTime using HourFormat. The first also adds the activity's
                ' Duration in square brackets, giving "start - end [duration]".
                cRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                cRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
            End If
            cRow("ACTIVITY Location") = cActivity.Location
            cRow("ACTIVITY MasterActivityId") = cActivity.MasterActivityId

            cRow("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRow("ACTIVITY OriginalTime") = cActivity.OriginalTime

            cRow("ACTIVITY Priority") = cActivity.Priority.ToString
            cRow("ACTIVITY PriorityId") = cActivity.PriorityId
            cRow("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId

            cRow("ACTIVITY RecurDay") = cActivity.RecurDay
            cRow("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString
            cRow("ACTIVITY RecurEndDate") = cActivity.RecurEndDate
            cRow("ACTIVITY RecurFreq") = cActivity.RecurFreq
            ' Any recurrence frequency other than None forces IsRecurringEvent to True, overriding
            ' the value written from IsRecurringEvent() above.
            If cActivity.RecurFreq <> ActivitySeriesFrequency.None Then
                cRow("ACTIVITY IsRecurringEvent") = True
            End If

            cRow("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
            cRow("ACTIVITY RecurMonth") = cActivity.RecurMonth
            cRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

            ' UnAssignedResourceText remains when the activity has no resources. Otherwise the
            ' names are joined with commas and no spaces, so resources A and B give "A,B".
            Dim cResourcesText As String = UnAssignedResourceText

            For Each cResource As Act.Framework.ActivityResources.ActivityResource In cActivity.GetActivityResourcesFromDB()
                If cResourcesText = UnAssignedResourceText Then
                    cResourcesText = cResource.Name
                Else
                    cResourcesText = cResourcesText & "," & cResource.Name
                End If
            Next

            cRow("ACTIVITY Resources") = cResourcesText

            cRow("ACTIVITY Regarding") = cActivity.Regarding
            cRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow("ACTIVITY ScheduledWith") = cAttendees
            cRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
            cRow("ACTIVITY SourceId") = cActivity.SourceId.ToString

            ' For timeless activities StartTime is not overwritten here, which keeps the adjusted
            ' value set in the timeless branch.
            If Not cActivity.IsTimeless Then cRow("ACTIVITY StartTime") = cActivity.StartTime

            'ACTIVITY StartTimeWeek
            Dim myCal As Globalization.Calendar = New Globalization.GregorianCalendar
            ' The week number comes from OccurTime using the FirstDay rule with Monday as the
            ' first weekday. For example, when 1 January is a Sunday, that day is week 1 and
            ' Monday 2 January begins week 2.
            cRow("ACTIVITY StartTimeWeek") = myCal.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)

            'ACTIVITY StartTimeMonth
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

            ' Type, TypeImage and other enum-like values are stored as strings, while TypeId keeps
            ' the numeric key.
            cRow("ACTIVITY Type") = cActivity.Type.ToString
            cRow("ACTIVITY TypeId") = cActivity.TypeId
            cRow("ACTIVITY TypeImage") = cActivity.TypeImage.ToString
            cRow("ACTIVITY TypeName") = cActivity.TypeName

            cRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner


            ' Details are converted from memo format to plain text through the shared RTFBox. Any
            ' error leaves both Details and DetailsIcon as they were.
            Try
                Dim cDetails As String = cActivity.Details
                cDetails = RTF.ConvertMEMOtoASC(cDetails, RTFBox)
                cRow("ACTIVITY Details") = cDetails

                If cRow.Table.Columns("ACTIVITY DetailsIcon") IsNot Nothing Then
                    ' DetailsIcon is True exactly when the converted details text is non-empty.
                    If cRow("ACTIVITY Details") = String.Empty Then
                        cRow("ACTIVITY DetailsIcon") = False
                    Else
                        cRow("ACTIVITY DetailsIcon") = True
                    End If
                End If

            Catch ex As Exception

            End Try
            'CUSTOM ENTITY FIELDS
            Try
                'ProjectSubEntity
                If ProjectSubEntity IsNot Nothing And EntityManagerProject IsNot Nothing Then


                    ' Project fields map to columns named from the managed entity's name, a space,
                    ' and the field's display name. Only columns that exist and values that are
                    ' not Nothing are written, and a failed assignment skips just that field.
                    For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerProject.GetCustomEntityFieldDescriptors
                        'Project Information
                        If cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) IsNot Nothing Then
                            If cFieldDescriptor.GetValue(ProjectSubEntity) IsNot Nothing Then
                                Try
                                    ' Field type 5 goes through the same memo-to-text conversion
                                    ' as the activity details before it is stored.
                                    If cFieldDescriptor.ACTFieldType = 5 Then 'memo
                                        Dim cDetailsString As String = cFieldDescriptor.GetValue(ProjectSubEntity)
                                        cDetailsString = RTF.ConvertMEMOtoASC(cDetailsString, RTFBox)

                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) = cDetailsString
                                    Else
                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) = cFieldDescriptor.GetValue(ProjectSubEntity)
                                    End If
                                Catch ex As Exception

                                End Try


                            End If
                        End If

                    Next

                End If
            Catch ex As Exception

            End Try
            'CUSTOM ENTITY FIELDS ActivityEntendedSubEntity
            Try
                ' Fields of the extended activity sub-entity are mapped like the project fields.
                ' In the memo branch the column is not checked first, so a missing column raises
                ' and that field is skipped by the inner handler.
                If ActivityEntendedSubEntity IsNot Nothing And EntityManagerActivityEntended IsNot Nothing Then


                    For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors
                        If cFieldDescriptor.GetValue(ActivityEntendedSubEntity) IsNot Nothing Then
                            Try
                                If cFieldDescriptor.ACTFieldType = 5 Then 'memo
                                    Dim cDetailsString As String = cFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                    cDetailsString = RTF.ConvertMEMOtoASC(cDetailsString, RTFBox)

                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) = cDetailsString
                                Else
                                    If cRow.Table.Columns(EntityManagerActivityEntended.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) IsNot Nothing Then
                                        cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName) = cFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                    End If

                                End If
                            Catch ex As Exception

                            End Try

                        End If

                    Next

                End If
            Catch ex As Exception

            End Try


            Try
                'PullOpportunites
                If lPullOpportunities Then
                    ' Only the first opportunity in the returned list is copied into the row. Its
                    ' columns are filled by Opportunities.PopulateOpportunityRowGridExMutable with
                    ' an empty data-member string. Any error in this section is ignored.
                    Dim cOppList As Act.Framework.Opportunities.OpportunityList = GetOpportunities(HostFramework, cActivity)
                    If cOppList IsNot Nothing Then
                        If cOppList.Count > 0 Then
                            Opportunities.PopulateOpportunityRowGridExMutable(HostFramework, cRow, cOppList(0), m_Grid, "", RTFBox, True, True, True, True, True, True, True)

                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If lPullHistories Then
                    ' Only the first history returned for the activity is used. Its fixed HISTORY
                    ' columns are written first, then every history field that has a matching
                    ' "HISTORY " column.
                    If HostFramework.Histories.GetHistories(cActivity).Count > 0 Then
                        Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.GetHistories(cActivity)(0)
                        cRow("HISTORY Type") = cHistory.HistoryType.ClearType.ToString
                        cRow("HISTORY Type Description") = cHistory.HistoryType.Description
                        Dim cHistoryDetails As String = cHistory.Details
                        cHistoryDetails = RTF.ConvertMEMOtoASC(cHistoryDetails, RTFBox)
                        cRow("HISTORY Details") = cHistoryDetails
                        cRow("HISTORY CreateDate") = cHistory.CreateDate
                        cRow("HISTORY CreateUserName") = cHistory.CreateUserName
                        Dim cRegarding As String = cHistory.Regarding
                        cRegarding = RTF.ConvertMEMOtoASC(cRegarding, RTFBox)
                        cRow("HISTORY Regarding") = cRegarding
                        For Each cFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                            If cRow.Table.Columns("HISTORY " & cFieldDescriptor.DisplayName) IsNot Nothing Then
                                ' Memo fields, and any field shown as "Details", are converted to
                                ' plain text. "Size" is stored as a string, and every other field
                                ' is stored as its raw value.
                                If cFieldDescriptor.ACTFieldType = 5 Or cFieldDescriptor.DisplayName = "Details" Then
                                    Dim cDetailsString As String = cFieldDescriptor.GetValue(cHistory)
                                    cDetailsString = RTF.ConvertMEMOtoASC(cDetailsString, RTFBox)
                                    cRow("HISTORY " & cFieldDescriptor.DisplayName) = cDetailsString
                                Else
                                    If cFieldDescriptor.DisplayName = "Size" Then
                                        cRow("HISTORY " & cFieldDescriptor.DisplayName) = cFieldDescriptor.GetValue(cHistory).ToString
                                    Else
                                        cRow("HISTORY " & cFieldDescriptor.DisplayName) = cFieldDescriptor.GetValue(cHistory)
                                    End If

                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Unlike the other optional sections, failures here are written to the error log
                ' with a fixed tag before being ignored.
                LogError.Write(ex, "GetGridexColumnText:Visible:" & "HISTORY")

            End Try

            ' Commits the edit. An exception that escapes to the outer handler skips this call, so
            ' the row is left in its edit state.
            cRow.EndEdit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub



End Class
