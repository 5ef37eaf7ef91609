' Flattens one Act activity into one DataRow of a grid data table, so a Janus GridEX can show the
' activity alongside data from its contacts, two optional custom sub-entities, its first
' opportunity and its first history. PopulateActivityRowGridEx opens an edit on the row and first
' writes an invitation summary code. It then writes optional per-contact cells chosen from the
' grid's columns, a fixed set of "ACTIVITY ..." columns, and the optional sub-entity, opportunity
' and history blocks, and finally calls EndEdit. Text that may hold RTF, HTML or span markup is
' reduced to plain text through the RTF helper class, and RTF input goes through the supplied
' RichTextBox. Most optional blocks swallow their own errors so the rest of the row still fills,
' while failures in the fixed columns or in the web-service branch reach the caller.
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityInvitations
Imports Act.Framework.ActivityLockDescriptors
Imports Act.Framework.Components
Imports Act.Shared
Imports Act.Shared.ActException
Imports Act.Shared.Collections
Imports Act.Shared.Collections.Specialized
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Shared.ActCriteria

Partial Public Class Activities

#Region "   Methods "

#Region " PopulateActivityRowGridEx "

    ''' <summary>
    ''' The row's table must already hold every fixed "ACTIVITY ..." column. lPullContactFields,
    ''' lPullOpportunities and lPullHistories switch the optional blocks on. sDataMembers names
    ''' extra data members to fill even when their grid column is hidden, and HourFormat is passed
    ''' to DateString.GetFormattedTime for the time strings.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As Act.UI.ActApplication, _
                                             ByVal HostFramework As Act.Framework.ActFramework, _
                                             ByRef cRow As DataRow, _
                                             ByRef cActivity As Act.Framework.Activities.Activity, _
                                             ByVal lShowActColorRules As Boolean, _
                                             ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
                                             ByVal sDataMembers As String, _
                                             ByVal lPullContactFields As Boolean, _
                                             ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                             ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                             ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                             ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                             ByVal RTFBox As System.Windows.Forms.RichTextBox, _
                                             ByVal HourFormat As Integer, _
                                             ByVal lPullOpportunities As Boolean, _
                                             ByVal lPullHistories As Boolean)

        Try

            ' BeginEdit holds back row change events and validation until EndEdit at the end, so
            ' the many cell writes below reach the table as one row change.
            cRow.BeginEdit()

            ' The activity object itself is stored only when the table has a column for it, so
            ' later code can reach the live activity from a grid row.
            If cRow.Table.Columns("ACTActivity") IsNot Nothing Then
                cRow.Item("ACTActivity") = cActivity
            End If

#Region " Invitation Status "

            ' ActivityStatus defaults to 0 and is recomputed only when the activity is not the
            ' logged user's alone and has more than one contact; VB's And evaluates both sides
            ' here.
            If cRow.Table.Columns("ActivityStatus") IsNot Nothing Then
                cRow.Item("ActivityStatus") = 0
                If Not cActivity.IsLoggedUserOnlyParticipant And cActivity.ContactCount > 1 Then

                    Dim Activitylist As ActivityList = Nothing

                    ' Loads every instance sharing this ActivityId with the AllInstances
                    ' restriction, so the invitation status of each copy can be compared.
                    Activitylist = GetActivityListByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.AllInstances)

                    ' iCount is one less than the number of instances, and TotalCount -= 1 below
                    ' also drops one, so one instance is left out of the comparison on both sides.
                    Dim iCount As Integer = CInt(Activitylist.Count() - 1)
                    Dim lRet As Integer = 0

                    ' With one instance or none nothing is compared, and the 0 written above stays
                    ' in the cell.
                    If Activitylist.Count > 1 Then

                        Dim TotalCount As Integer = 0
                        Dim iDeclinedCount As Integer = 0
                        Dim iLogCount As Integer = 0
                        Dim iAcceptCount As Integer = 0

                        Dim lAccepted As Boolean = False
                        Dim lPending As Boolean = False
                        Dim lDeclined As Boolean = False
                        Dim lLogged As Boolean = False
                        Dim lCanceled As Boolean = False

                        For Each Activity As Act.Framework.Activities.Activity In Activitylist
                            ' Only the numeric statuses 0, 2, 9 and 1 are counted, each into its
                            ' own counter. An instance with any other status counts toward none of
                            ' them, so the counters can add up to less than the list size.
                            Select Case Activity.InvitationStatus
                                Case 0
                                    TotalCount += 1
                                Case 2
                                    iDeclinedCount += 1
                                Case 9
                                    iLogCount += 1
                                Case 1
                                    iAcceptCount += 1
                            End Select
                        Next

                        ' This decrement pairs with iCount. For example, four instances that all
                        ' have status 0 give TotalCount 4 - 1 = 3, which equals iCount, so lRet
                        ' becomes 1.
                        TotalCount -= 1

                        ' The conditions are tested in order and the first match wins. With
                        ' statuses 0,0,1,2, iCount is 3, TotalCount is 1, iAcceptCount is 1 and
                        ' iDeclinedCount is 1, so the first three tests fail and the fourth gives
                        ' 4. With statuses 0,1,1,1, TotalCount is 0 and iAcceptCount is 3 =
                        ' iCount, which gives 2.
                        If iCount = TotalCount Then
                            lRet = 1
                        ElseIf iCount = iAcceptCount Then
                            lRet = 2
                        ElseIf TotalCount > 0 And iDeclinedCount = 0 And iLogCount = 0 Then
                            lRet = 3
                        ElseIf TotalCount > 0 And (iDeclinedCount <> 0 Or iLogCount <> 0) Then
                            lRet = 4
                        ElseIf iAcceptCount > 0 And (iDeclinedCount <> 0 Or iLogCount <> 0) Then
                            lRet = 5
                        ElseIf iCount = (iDeclinedCount + iLogCount) Then
                            lRet = 6
                        Else
                            lRet = 0
                        End If

                        cRow.Item("ActivityStatus") = lRet
                    End If
                End If
            End If

#End Region

            ' Display names are joined with ", " and the text stays empty for an activity without
            ' contacts; it is written to "ACTIVITY ScheduledWith" further down.
            Dim ScheduledWith As String = String.Empty

            For Each Contact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts()
                If ScheduledWith = String.Empty Then
                    ScheduledWith = Contact.DisplayName
                Else
                    ScheduledWith = ScheduledWith & ", " & Contact.DisplayName
                End If
            Next

            If lPullContactFields Then

                ' A root-table column is handled when it is visible or when its DataMember occurs
                ' anywhere in sDataMembers. IndexOf is a plain substring test, so a DataMember
                ' contained inside a longer listed name also matches.
                For Each Column As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns

                    ' get selected field
                    If Column.Visible _
                        Or sDataMembers.IndexOf(Column.DataMember) > -1 Then

                        ' contactHits is scoped to the column, not to the contact, so values from
                        ' successive contacts build up in it. The cell written after each contact
                        ' therefore holds the joined text of every contact processed so far.
                        Dim contactHits As String = String.Empty
                        For Each Contact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts()

                            ' The DataMember prefix chooses the source: "FLD_CUSTOM " builds a
                            ' list from the contact, "WEB_SERVICE " looks at the postal code, and
                            ' "CONTACT " reads a contact field. Columns with any other prefix are
                            ' not touched here.
                            If Column.DataMember.ToString.StartsWith("FLD_CUSTOM ") Then

                                Dim CurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, _
                                                                                                        HostFramework, _
                                                                                                        Contact.Key.ToString, False)

                                ' CUSTOM "GROUPS" field
                                ' get groups and build string
                                Select Case (Column.DataMember.Substring("FLD_CUSTOM ".Length).ToUpper())
                                    ' The suffix after "FLD_CUSTOM " is upper-cased before
                                    ' matching, so its case doesn't matter. An unknown suffix adds
                                    ' nothing, and the cell is then set to DBNull unless earlier
                                    ' contacts added text.
                                    Case "GROUPS"
                                        ' Entries are joined with a bare comma, unlike
                                        ' ScheduledWith. For example, a first contact in group A
                                        ' and a second in groups B and C leave "A,B,C" in the cell
                                        ' after the second contact.
                                        For Each Group As Act.Framework.Groups.Group In HostFramework.Groups.GetGroupsByStaticContact(CurrentContact)
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & Group.Name
                                        Next

                                        ' CUSTOM "COMPANIES" field
                                        ' get companies and build string
                                    Case "COMPANIES"
                                        For Each Company As Act.Framework.Companies.Company In HostFramework.Companies.GetCompaniesByStaticContact(CurrentContact)
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & Company.Name
                                        Next

                                        ' CUSTOM "ACTIVITIES" field
                                        ' get activities and build string
                                    Case "ACTIVITIES"
                                        For Each ContactActivity As Act.Framework.Activities.Activity In HostFramework.Activities.GetActivitiesForContact(CurrentContact)
                                            ' The type of each of the contact's activities is
                                            ' listed, so activities of the same type repeat the
                                            ' same word.
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & ContactActivity.Type.ToString
                                        Next

                                        ' CUSTOM "HISTORIES" field
                                        ' get histories and build string
                                    Case "HISTORIES"
                                        ' GetHistories takes a typed criteria array, so a single
                                        ' ascending CREATE_DATE criterion is added to the
                                        ' ArrayList and copied into the one-slot array; regarding
                                        ' texts then appear in ascending create-date order.
                                        Dim histCriteria(0) As Act.Framework.Histories.HistorySortCriteria
                                        Dim csc As ArrayList = New ArrayList
                                        ' sort criteria
                                        Dim hfd As Act.Framework.Histories.HistoryFieldDescriptor = Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                                        Dim NSortCriteria As New Act.Framework.Histories.HistorySortCriteria(hfd, System.ComponentModel.ListSortDirection.Ascending)

                                        csc.Add(NSortCriteria)
                                        csc.CopyTo(histCriteria)

                                        For Each Hist As Act.Framework.Histories.History In HostFramework.Histories.GetHistories(histCriteria, CurrentContact)
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & Hist.Regarding
                                        Next

                                        ' CUSTOM "NOTES" field
                                        ' get notes and build string
                                    Case "NOTES"
                                        ' Note text is joined as it is stored, without the
                                        ' RTF/HTML reduction applied to details elsewhere in this
                                        ' method.
                                        For Each Note As Act.Framework.Notes.Note In HostFramework.Notes.GetNotes(Nothing, CurrentContact)
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & Note.NoteText
                                        Next

                                End Select

                                ' set Grid value

                                Try


                                    ' An empty result becomes DBNull rather than an empty string.
                                    ' Any failed write, such as a column missing from the row's
                                    ' table or a type clash, is ignored.
                                    If contactHits = String.Empty Then
                                        cRow.Item(Column.DataMember) = DBNull.Value
                                    Else
                                        ' check if Column exists for a value
                                        cRow.Item(Column.DataMember) = contactHits

                                    End If

                                Catch ex As Exception

                                End Try

                            ElseIf Column.DataMember.ToString.StartsWith("WEB_SERVICE ") Then


                                ' Unlike the other branches, errors here are rethrown. The outer
                                ' handler rethrows them too, so one failure in this branch stops
                                ' the whole row.
                                Try

                                    Dim CurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, _
                                                                                                        HostFramework, _
                                                                                                        Contact.Key.ToString, False)

                                    Dim sZip As String = String.Empty
                                    Dim oMCE As Act.Framework.MutableEntities.MutableEntity

                                    'get contaxt ZipCode
                                    oMCE = CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity)
                                    ' The business postal code is read by its table-qualified
                                    ' field name through MutableEntity.Fields, and a contact
                                    ' without one gets "n/a".
                                    sZip = CStr(oMCE.Fields.Item("TBL_CONTACT.BUSINESS_POSTALCODE", True))


                                    If sZip IsNot Nothing AndAlso sZip <> String.Empty Then


                                        ' With a postal code present, "none" is written only when
                                        ' lws_Gallanex is False. Otherwise contactHits keeps its
                                        ' current text, which can come from an earlier contact of
                                        ' this column.
                                        If lws_Gallanex = True Then

                                        Else
                                            contactHits = "none"
                                        End If

                                        If lws_External_ripedev = True Then

                                        End If

                                    Else
                                        contactHits = "n/a"
                                    End If


                                    If contactHits = String.Empty Then
                                        cRow.Item(Column.DataMember) = DBNull.Value
                                    Else
                                        Try
                                            ' This inner Try ignores a failed cell write, so only
                                            ' lookup errors reach the rethrow below.
                                            cRow.Item(Column.DataMember) = contactHits
                                        Catch exc As Exception


                                        End Try

                                    End If

                                Catch ex As Exception
                                    Throw ex
                                Finally

                                End Try

                            ElseIf Column.DataMember.ToString.StartsWith("CONTACT ") Then


                                ' The descriptor is resolved from the full DataMember, prefix
                                ' included, and a column that doesn't resolve is skipped for every
                                ' contact.
                                Dim Descriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Column.DataMember, HostFramework)
                                If Descriptor IsNot Nothing Then

                                    Dim CurrentContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, _
                                                                                                        HostFramework, _
                                                                                                        Contact.Key.ToString, False)

                                    ' Number fields are written raw once per contact, so the last
                                    ' contact's value is what remains; fields of any other type
                                    ' are joined as text.
                                    If Descriptor.ACTFieldType = FieldDataType.Number Then

                                        Try
                                            cRow.Item(Column.DataMember) = Descriptor.GetValue(CurrentContact)
                                        Catch ex As Exception
                                        End Try

                                    Else

                                        ' CStr of a Nothing value gives Nothing, and then only a
                                        ' separator is appended. Values "X", Nothing, "Y" give
                                        ' "X,,Y", while a Nothing on the first contact leaves
                                        ' contactHits empty, because the separator is added only
                                        ' after non-empty text.
                                        Dim Value As String = CStr(Descriptor.GetValue(CurrentContact))
                                        If Value IsNot Nothing Then

                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & Descriptor.GetValue(CurrentContact).ToString
                                        Else
                                            contactHits = contactHits & IIf(contactHits = String.Empty, "", ",") & String.Empty
                                        End If
                                        Try
                                            ' A missing column is added to the table using only
                                            ' its name, which makes it a String column, so the
                                            ' joined text has a place even when the table wasn't
                                            ' built with it.
                                            If cRow.Table.Columns(Column.DataMember) Is Nothing Then
                                                Dim ndc As DataColumn

                                                ndc = New DataColumn(Column.DataMember)
                                                cRow.Table.Columns.Add(ndc)
                                            End If

                                            If contactHits = String.Empty Then
                                                cRow.Item(Column.DataMember) = DBNull.Value
                                            Else
                                                cRow.Item(Column.DataMember) = contactHits
                                            End If

                                        Catch ex As Exception
                                            ' If the write fails, the cell is cleared to DBNull;
                                            ' if that also throws, the error goes to the outer
                                            ' handler.
                                            cRow.Item(Column.DataMember) = DBNull.Value
                                        End Try
                                    End If


                                End If
                            End If

                        Next 'Contact
                    End If

                Next Column

            End If

            ' From here on, every column is written without a check. A name missing from the table
            ' throws ArgumentException, which the outer handler rethrows to the caller.
            cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow.Item("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow.Item("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
            cRow.Item("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString

            cRow.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow.Item("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            ' The colour is stored as its packed ARGB Integer.
            cRow.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb()
            cRow.Item("ACTIVITY IsCleared") = cActivity.IsCleared

            cRow.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            cRow.Item("ACTIVITY CreateDate") = cActivity.CreateDate
            cRow.Item("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
            cRow.Item("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
            cRow.Item("ACTIVITY ContactCount") = cActivity.ContactCount
            cRow.Item("ACTIVITY Duration") = cActivity.Duration
            ' DurationValue is treated as 100-nanosecond ticks: dividing by 10,000,000 gives
            ' seconds, then by 60 gives minutes and by 60 again gives hours. For example,
            ' 54,000,000,000 ticks give 90 minutes and 1.5 hours.
            cRow.Item("ACTIVITY DurationValue") = cActivity.DurationValue / CDbl(10000000) / CDbl(60)
            cRow.Item("ACTIVITY DurationValueHours") = cActivity.DurationValue / CDbl(10000000) / CDbl(60) / CDbl(60)
            cRow.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
            cRow.Item("ACTIVITY EditDate") = cActivity.EditDate
            cRow.Item("ACTIVITY EndTime") = cActivity.EndTime
            cRow.Item("ACTIVITY EventName") = cActivity.EventName

            cRow.Item("ACTIVITY ExternalId") = cActivity.ExternalId
            cRow.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
            ' Values such as InvitationStatus, Priority, RecurDayType and Type are stored through
            ' ToString, while the status counting above compared InvitationStatus numerically.
            cRow.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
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
            ' Timeless activities get synthetic times. OccurTime becomes one second past midnight
            ' of its date and OccurEndTime five minutes past it, so an OccurTime of 14:30 turns
            ' into 00:00:01 and 00:05:00 of that day.
            If cActivity.IsTimeless Then
                cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
                ' This overwrites the EndTime written earlier. StartTime is written here only for
                ' timeless activities and further down only for timed ones, so the two places must
                ' stay in step.
                cRow.Item("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow.Item("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)

                cRow.Item("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow.Item("ACTIVITY TimeString") = "TimeLess"
            Else

                cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                ' Both strings take the form "start - end" built from short-time strings passed
                ' through GetFormattedTime with HourFormat, and TimeAndDurationString adds the
                ' Duration in square brackets.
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
            ' This overrides the IsRecurringEvent cell written earlier whenever RecurFreq is
            ' non-zero, so the cell can be True where the property was False.
            If cActivity.RecurFreq <> 0 Then cRow.Item("ACTIVITY IsRecurringEvent") = True
            cRow.Item("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
            cRow.Item("ACTIVITY RecurMonth") = cActivity.RecurMonth
            cRow.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
            ' UnAssignedResourceText is kept when the activity has no resources; otherwise the
            ' first name replaces it and later names follow after commas, so resources R1 and R2
            ' give "R1,R2".
            Dim Resources As String = UnAssignedResourceText

            For Each Resource As ActivityResource In cActivity.GetActivityResourcesFromDB()
                If Resources = UnAssignedResourceText Then
                    Resources = Resource.Name
                Else
                    Resources = Resources & "," & Resource.Name
                End If
            Next

            cRow.Item("ACTIVITY Resources") = Resources
            cRow.Item("ACTIVITY Regarding") = cActivity.Regarding
            cRow.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow.Item("ACTIVITY ScheduledWith") = ScheduledWith

            cRow.Item("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow.Item("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRow.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow.Item("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
            cRow.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString

            If Not cActivity.IsTimeless Then cRow.Item("ACTIVITY StartTime") = cActivity.StartTime
            Dim t As New System.Globalization.GregorianCalendar
            ' The week is taken from OccurTime, not StartTime. Under the FirstDay rule with Monday
            ' as first day, week 1 starts on January 1 and week 2 on the first Monday after it, so
            ' if January 1 is a Thursday, the next Monday is week 2.
            cRow.Item("ACTIVITY StartTimeWeek") = t.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
            cRow.Item("ACTIVITY Type") = cActivity.Type.ToString
            cRow.Item("ACTIVITY TypeId") = cActivity.TypeId
            cRow.Item("ACTIVITY TypeImage") = cActivity.TypeImage.ToString
            cRow.Item("ACTIVITY TypeName") = cActivity.TypeName
            cRow.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

            Try

                Dim ActivityDescription As String = cActivity.Details

                ' Format detection checks, in order, an RTF header, an HTML doctype and then any
                ' "</span>"; text matching none of these passes through unchanged. The same chain
                ' recurs for custom fields and history values below.
                If ActivityDescription.StartsWith("{\rtf") Then
                    ActivityDescription = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
                ElseIf ActivityDescription.StartsWith("<!DOCTYPE html") Then
                    ActivityDescription = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(ActivityDescription)
                ElseIf ActivityDescription.ToString.Contains("</span>") Then
                    ActivityDescription = Gallanex.Common.Classes.RTF.ConvertSpantoTXT(ActivityDescription)
                End If
                cRow.Item("ACTIVITY Details") = ActivityDescription

                If cRow.Table.Columns("ACTIVITY DetailsIcon") IsNot Nothing Then
                    ' DetailsIcon marks non-empty converted details. A Nothing Details throws at
                    ' StartsWith, and the empty catch then leaves both Details and DetailsIcon
                    ' unwritten.
                    If cRow.Item("ACTIVITY Details") = String.Empty Then
                        cRow.Item("ACTIVITY DetailsIcon") = False
                    Else
                        cRow.Item("ACTIVITY DetailsIcon") = True
                    End If
                End If

            Catch ex As Exception

            End Try

            Try
                ' This block runs only when both the sub-entity and its manager are given. Each
                ' column name is the manager's entity name, a space and the field's display name;
                ' an entity named P with field F fills "P F". Fields whose column is absent or
                ' whose value is Nothing are skipped.
                If ProjectSubEntity IsNot Nothing And EntityManagerProject IsNot Nothing Then
                    Dim CustomEntityFieldDescriptors As CustomEntityFieldDescriptor() = EntityManagerProject.GetCustomEntityFieldDescriptors

                    For Each MCFieldDescriptor As CustomEntityFieldDescriptor In CustomEntityFieldDescriptors

                        If cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & MCFieldDescriptor.DisplayName) IsNot Nothing Then
                            If MCFieldDescriptor.GetValue(ProjectSubEntity) IsNot Nothing Then
                                Try
                                    If MCFieldDescriptor.ACTFieldType = FieldDataType.Text Then
                                        Dim Note As String = CStr(MCFieldDescriptor.GetValue(ProjectSubEntity))
                                        If Note.StartsWith("{\rtf") Then
                                            Note = RTF.ConvertRTFtoTXT(CStr(MCFieldDescriptor.GetValue(ProjectSubEntity)), RTFBox)
                                        ElseIf Note.StartsWith("<!DOCTYPE html") Then
                                            Note = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(Note)
                                        ElseIf Note.ToString.Contains("</span>") Then
                                            Note = Gallanex.Common.Classes.RTF.ConvertSpantoTXT(Note)
                                        End If

                                        cRow.Item(EntityManagerProject.ManagedEntity.Name & " " & MCFieldDescriptor.DisplayName) = Note
                                    Else

                                        cRow.Item(EntityManagerProject.ManagedEntity.Name & " " & MCFieldDescriptor.DisplayName) = MCFieldDescriptor.GetValue(ProjectSubEntity)
                                    End If

                                Catch ex As Exception

                                End Try
                            End If

                        End If

                    Next

                End If

            Catch ex As Exception

            End Try
            '' Act CE Activity entended entity 
            Try
                ' Unlike the project block, there is no column check here. A write to a missing
                ' column throws, and the inner catch skips just that field.
                If ActivityEntendedSubEntity IsNot Nothing And EntityManagerActivityEntended IsNot Nothing Then
                    Dim CustomEntityFieldDescriptors As CustomEntityFieldDescriptor() = EntityManagerActivityEntended.GetCustomEntityFieldDescriptors
                    For Each MCFieldDescriptor As CustomEntityFieldDescriptor In CustomEntityFieldDescriptors
                        If MCFieldDescriptor.GetValue(ActivityEntendedSubEntity) IsNot Nothing Then
                            Try

                                If MCFieldDescriptor.ACTFieldType = FieldDataType.Text Then
                                    Dim Note As String = CStr(MCFieldDescriptor.GetValue(ActivityEntendedSubEntity))
                                    If Note.StartsWith("{\rtf") Then
                                        Note = RTF.ConvertRTFtoTXT(CStr(MCFieldDescriptor.GetValue(ActivityEntendedSubEntity)), RTFBox)
                                    ElseIf Note.StartsWith("<!DOCTYPE html") Then
                                        Note = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(Note)
                                    ElseIf Note.ToString.Contains("</span>") Then
                                        Note = Gallanex.Common.Classes.RTF.ConvertSpantoTXT(Note)
                                    End If
                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " & MCFieldDescriptor.DisplayName) = Note
                                Else

                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " & MCFieldDescriptor.DisplayName) = MCFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                End If
                            Catch ex As Exception
                            End Try

                        End If

                    Next
                End If

            Catch ex As Exception

            End Try

#Region "   DEAL"

            Try
                If lPullOpportunities = True Then
                    ' Only the first opportunity is copied, into this same row, through
                    ' PopulateOpportunityRowGridExMutable with an empty data-member list; errors
                    ' in this block are ignored.
                    Dim Opportunities As Act.Framework.Opportunities.OpportunityList = GetOpportunities(HostFramework, cActivity)
                    If Opportunities IsNot Nothing Then
                        If Opportunities.Count > 0 Then
                            Classes.Opportunities.PopulateOpportunityRowGridExMutable(HostFramework, _
                                               cRow, _
                                               Opportunities(0), _
                                               m_Grid, _
                                               "", _
                                               RTFBox, _
                                               True, _
                                               True, _
                                               True, _
                                               True, _
                                               True, _
                                               True, _
                                               True)

                        End If
                    End If
                End If

            Catch ex As Exception
            End Try

#End Region

#Region "   HISTORY"

            Try
                If lPullHistories = True Then
                    ' GetHistories is queried twice, once for the count and once for the first
                    ' item, and only that first history fills the HISTORY columns.
                    If HostFramework.Histories.GetHistories(cActivity).Count > 0 Then
                        Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.GetHistories(cActivity).Item(0)
                        cRow.Item("HISTORY Type") = cHistory.HistoryType.ClearType.ToString
                        cRow.Item("HISTORY Type Description") = cHistory.HistoryType.Description

                        Dim Details As String = CStr(cHistory.Details())

                        If Details.StartsWith("{\rtf") Then
                            Details = RTF.ConvertRTFtoTXT(Details, RTFBox)
                        ElseIf Details.StartsWith("<!DOCTYPE html") Then
                            Details = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(Details)
                        ElseIf Details.ToString.Contains("</span>") Then
                            Details = Gallanex.Common.Classes.RTF.ConvertSpantoTXT(Details)
                        End If

                        cRow.Item("HISTORY Details") = Details
                        cRow.Item("HISTORY CreateDate") = cHistory.CreateDate
                        cRow.Item("HISTORY CreateUserName") = cHistory.CreateUserName

                        ' Regarding is reduced only for RTF and HTML input; text containing spans
                        ' is kept as it is.
                        Dim Regarding As String = CStr(cHistory.Regarding())

                        If Regarding.StartsWith("{\rtf") Then
                            Regarding = RTF.ConvertRTFtoTXT(Regarding, RTFBox)
                        ElseIf Regarding.StartsWith("<!DOCTYPE html") Then
                            Regarding = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(Regarding)
                        End If

                        cRow.Item("HISTORY Regarding") = Regarding



                        ' Every history field descriptor whose "HISTORY " & DisplayName column
                        ' exists is written next. A matching display name can overwrite the
                        ' Details or Regarding cells written just above. Text fields and "Details"
                        ' turn Nothing into an empty string and go through the reduction, "Size"
                        ' is stored as text, and other fields are stored raw.
                        For Each descriptor As DBFieldDescriptor In HostFramework.Histories.GetFieldDescriptors()
                            Dim hfd As Act.Framework.Histories.HistoryFieldDescriptor = CType(descriptor, Act.Framework.Histories.HistoryFieldDescriptor)

                            If cRow.Table.Columns("HISTORY " & hfd.DisplayName) IsNot Nothing Then

                                If hfd.ACTFieldType = FieldDataType.Text Or hfd.DisplayName = "Details" Then
                                    Dim value As String = CStr(hfd.GetValue(cHistory))
                                    If value Is Nothing Then value = String.Empty


                                    If value.StartsWith("{\rtf") Then
                                        value = RTF.ConvertRTFtoTXT(value, RTFBox)
                                    ElseIf value.StartsWith("<!DOCTYPE html") Then
                                        value = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(value)
                                    ElseIf value.ToString.Contains("</span>") Then
                                        value = Gallanex.Common.Classes.RTF.ConvertSpantoTXT(value)
                                    End If


                                    cRow.Item("HISTORY " & hfd.DisplayName) = value

                                Else
                                    If hfd.DisplayName = "Size" Then
                                        cRow.Item("HISTORY " & hfd.DisplayName) = hfd.GetValue(cHistory).ToString
                                    Else
                                        cRow.Item("HISTORY " & hfd.DisplayName) = hfd.GetValue(cHistory)
                                    End If

                                End If

                            End If

                        Next

                    End If

                End If

            Catch ex As Exception
                ' Failures are logged under this tag, and the row keeps whatever HISTORY cells
                ' were written before the error.
                Gallanex.Common.Utilities.LogError.Write(ex, "GetGridexColumnText:Visible:HISTORY")
            End Try

#End Region

            ' EndEdit commits the edits begun by BeginEdit at the top and raises the row change
            ' once for the whole row.
            cRow.EndEdit()

        Catch ex As Exception
            ' Errors from the fixed columns and the web-service branch arrive here and go back to
            ' the caller; on this path EndEdit is not called.
            Throw ex
        End Try

    End Sub

#End Region

#End Region

End Class
