' Fills calendar DataRows whose columns carry an "ACTIVITY " prefix, and builds contact lists from
' the people attached to activities. A row is filled either from a contact's date field, turned
' into an event, or from a real activity template. Both row routines make their writes inside
' BeginEdit/EndEdit and guard optional columns in an inner Try whose failures are ignored. The
' contact routines share one pattern: gather Guid keys from activity contacts into an array, then
' pass it to Contacts.GetContactsByID. Work that touches the running application goes through the
' shared CommonPlugin.ACTFM and CommonPlugin.ACTAPP references and is skipped when they are
' Nothing.
#Region " Imports "

Imports System.Globalization

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Global
Imports Act.Framework.Activities

Imports Act.UI
Imports Act.UI.UILookupManager
Imports Act.UI.Core

#End Region

Partial Public Class Activities

#Region " Event Refresh "
    ''' <summary>
    ''' Turns one contact date field (cFieldDescrip) into an event row. Most columns get fixed
    ''' placeholder values, the identity columns reuse the contact's ID, and the occurrence time
    ''' comes from the field's value. lShowActColorRules is not read here, and CurrentScheduleYear
    ''' matters only when lAnnualOccurance is True.
    ''' </summary>
    Public Shared Sub RefreshEventRow(ByRef cRow As DataRow, _
                                    ByRef oContact As Contact, _
                                    ByRef cFieldDescrip As ContactFieldDescriptor, _
                                    ByVal lShowActColorRules As Boolean, _
                                    ByVal lAnnualOccurance As Boolean, _
                                    ByVal CurrentScheduleYear As Integer)
        '****************************************
        'CurrentScheduleYear - this is needed for 
        '   determining the duration length of an annual event.
        '   the duration is the number of years the event should
        '   stretch into the future for annual recurrance
        '****************************************
        Try
            ' Defers row change events and constraint checks until EndEdit at the end, so the many
            ' assignments below land as one edit.
            cRow.BeginEdit()

            cRow("ACTIVITY AnnualDate") = lAnnualOccurance

            cRow("ACTIVITY ACCESSORID") = oContact.ID
            cRow("ACTIVITY AccessorName") = oContact.LastEditor
            cRow("ACTIVITY EditDate") = oContact.LastModified
            cRow("ACTIVITY AccessorActivityId") = oContact.ID
            cRow("ACTIVITY ActivityId") = oContact.ID
            cRow("ACTIVITY ActivityIdString") = oContact.ID.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = oContact.ID
            cRow("ACTIVITY AlarmDue") = False
            cRow("ACTIVITY AssociatedWith") = "AssociatedWith"
            cRow("ACTIVITY BannerColor") = Drawing.Color.HotPink.ToArgb()
            cRow("ACTIVITY IsCleared") = False
            cRow("ACTIVITY CalendarAccessLevel") = ""
            cRow("ACTIVITY CreateDate") = Date.Now
            cRow("ACTIVITY Details") = ""
            cRow("ACTIVITY Duration") = 0
            ' Duration is in ticks: dividing by 10,000,000 gives seconds and dividing by 60 gives
            ' minutes. This runs while Duration is still 0, so the annual branch's later write to
            ' Duration leaves DurationValue at 0.
            cRow("ACTIVITY DurationValue") = cRow("ACTIVITY Duration") / 10000000 / 60
            cRow("ACTIVITY DurationDaysUp") = 0
            cRow("ACTIVITY EditDate") = oContact.LastModified
            cRow("ACTIVITY EndTime") = Date.Now
            ' The descriptor is cast to MutableEntityFieldDescriptor to reach DisplayName, and the
            ' same cast supplies Regarding and Type below.
            cRow("ACTIVITY EventName") = DirectCast(cFieldDescrip, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
            cRow("ACTIVITY HasAttachment") = False
            cRow("ACTIVITY IsAlarmCleared") = False
            cRow("ACTIVITY IsAlarmed") = False
            cRow("ACTIVITY IsEvent") = False
            cRow("ACTIVITY IsInvitationAcknowledged") = False
            cRow("ACTIVITY IsLoggedUserOnlyParticipant") = True
            cRow("ACTIVITY IsLoggedUserOrganizer") = True
            cRow("ACTIVITY IsLoggedUsersInstance") = True
            cRow("ACTIVITY IsOrganizersInstance") = True
            cRow("ACTIVITY IsPrivate") = False
            cRow("ACTIVITY IsRecurEndless") = False
            cRow("ACTIVITY IsRecurringEvent") = False
            cRow("ACTIVITY IsTimeless") = False
            cRow("ACTIVITY LeadMinutes") = 0
            cRow("ACTIVITY ListDisplayOccurTime") = ""
            cRow("ACTIVITY ListDisplayOccurEndTime") = ""
            cRow("ACTIVITY Location") = oContact.Company
            ' For annual events the stored value's time part is dropped and its year is moved to
            ' CurrentScheduleYear, while Duration holds the year gap rather than ticks. Example: a
            ' value 30 years before CurrentScheduleYear gives Duration 30 and an occurrence on the
            ' same month and day in the schedule year. AddYears turns 29 February into 28 February
            ' when the target year is not a leap year.
            If lAnnualOccurance = True Then
                Dim PresentDateTime As Date = Date.Parse(cFieldDescrip.GetValue(oContact).date)
                cRow("ACTIVITY Duration") = CurrentScheduleYear - PresentDateTime.Year
                PresentDateTime = PresentDateTime.AddYears(CurrentScheduleYear - PresentDateTime.Year)
                cRow("ACTIVITY OccurTime") = PresentDateTime
                cRow("ACTIVITY OccurEndTime") = PresentDateTime
            Else
                ' Non-annual events land on the field's day with the time of day rounded up to the
                ' next 10-minute mark. Example: 9:03 is 543 minutes, 54.3 rounds up to 55, and
                ' that gives 9:10, while 9:10 exactly stays 9:10. Start and end get the same
                ' value, so the event has no length.
                cRow("ACTIVITY OccurTime") = Date.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(Math.Ceiling((cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10)) * 10)
                cRow("ACTIVITY OccurEndTime") = Date.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(Math.Ceiling((cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10)) * 10)
            End If

            ' A fixed priority text and sort id 99 set these rows apart from rows built from real
            ' activities.
            cRow("ACTIVITY Priority") = "Event"
            cRow("ACTIVITY PriorityName") = "Event"
            cRow("ACTIVITY PrioritySortId") = 99
            cRow("ACTIVITY Regarding") = DirectCast(cFieldDescrip, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName & " event"
            cRow("ACTIVITY ScheduledBy") = oContact.RecordManager
            cRow("ACTIVITY ScheduledFor") = oContact.LastEditor
            cRow("ACTIVITY ScheduledWith") = oContact.FullName
            ' Email, phone and extension come from named contact fields only when the framework
            ' reference exists and that field's descriptor is found. Otherwise those columns keep
            ' whatever the row already held.
            If Not CommonPlugin.ACTFM Is Nothing Then
                If Not CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") Is Nothing Then
                    cRow("ACTIVITY ScheduledWithEmail") = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(oContact)
                End If
                cRow("ACTIVITY ScheduledWithCompany") = oContact.Company
                If Not CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE") Is Nothing Then
                    cRow("ACTIVITY ScheduledWithPhone") = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE").GetValue(oContact)
                End If
                If Not CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX") Is Nothing Then
                    cRow("ACTIVITY ScheduledWithPhoneExt") = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX").GetValue(oContact)
                End If
            End If
            ' StartTime keeps the raw field value, unrounded and unshifted, while OccurTime holds
            ' the adjusted one.
            cRow("ACTIVITY StartTime") = cFieldDescrip.GetValue(oContact)

            Dim cCal As Calendar
            cCal = New GregorianCalendar()
            ' This must follow the OccurTime assignment. With CalendarWeekRule.FirstDay and a
            ' Monday start, week 1 is the Monday-based week that contains 1 January, so days in a
            ' partial first week count as week 1.
            cRow("ACTIVITY StartTimeWeek") = cCal.GetWeekOfYear(CDate(cRow("ACTIVITY OccurTime")), CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            ' Month is read by late binding on the Object that the row indexer returns.
            cRow("ACTIVITY StartTimeMonth") = cRow("ACTIVITY OccurTime").Month
            cRow("ACTIVITY Type") = "EventDate: " & DirectCast(cFieldDescrip, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
            cRow("ACTIVITY UseAllDayBanner") = False

            ' Details and DetailsIcon are optional columns, and the column lookup by name gives
            ' Nothing when the table lacks one. Any other error here is ignored so that EndEdit
            ' still runs.
            Try
                If Not cRow.Table.Columns("ACTIVITY Details") Is Nothing Then cRow("ACTIVITY Details") = ""
                If Not cRow.Table.Columns("ACTIVITY DetailsIcon") Is Nothing Then cRow("ACTIVITY DetailsIcon") = False
            Catch ex As Exception
            End Try

            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region " Activity Refresh "
    ''' <summary>
    ''' Copies a live ActivityTemplate into a calendar row field by field. lShowActColorRules and
    ''' lPullContactFields are not read here. RTFBox is only handed to the RTF converter for the
    ''' Details text.
    ''' </summary>
    Public Shared Sub RefreshActivityRowAdd(ByRef cRow As DataRow, ByRef cActivity As ActivityTemplate, ByVal lShowActColorRules As Boolean, ByVal lPullContactFields As Boolean, ByVal RTFBox As RichTextBox)
        Try
            cRow.BeginEdit()

            ' The template object itself is stored in the row only when the table has an
            ' ACTActivity column.
            If Not cRow.Table.Columns("ACTActivity") Is Nothing Then cRow("ACTActivity") = cActivity

            Dim lScheduledWith As String = String.Empty
            Dim lScheduledWithEmail As String = String.Empty
            Dim lScheduledWithCompany As String = String.Empty
            Dim lCustom1 As String = ""
            Dim lCustom2 As String = ""

            ' Builds a comma-joined list of contact display names, taking email and company from
            ' the first contact only. Example: contacts A, B and C give "A,B,C" with A's email and
            ' company. The test is on the joined name, so while it is still empty the next contact
            ' is treated as the first.
            For Each oActContact As ActivityContact In cActivity.ActivityContacts
                If lScheduledWith = String.Empty Then
                    lScheduledWith = oActContact.DisplayName
                    lScheduledWithEmail = oActContact.EmailAddress
                    lScheduledWithCompany = oActContact.CompanyName
                Else
                    lScheduledWith = lScheduledWith & "," & oActContact.DisplayName
                End If
            Next

            ' CUSTOM1 and CUSTOM2 are written as empty strings every time.
            cRow("ACTIVITY CUSTOM1") = lCustom1
            cRow("ACTIVITY CUSTOM2") = lCustom2

            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            Dim cCleared As Boolean = False
            cCleared = cActivity.IsCleared
            cRow("ACTIVITY IsCleared") = cCleared
            cRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            cRow("ACTIVITY CreateDate") = Date.Now
            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow("ACTIVITY Duration") = cActivity.Duration
            ' Converts ticks to minutes. Example: 18,000,000,000 ticks / 10,000,000 = 1800
            ' seconds, and / 60 = 30 minutes.
            cRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
            cRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
            cRow("ACTIVITY EditDate") = Date.Now
            cRow("ACTIVITY EndTime") = cActivity.EndTime
            cRow("ACTIVITY ExternalId") = cActivity.ExternalId
            cRow("ACTIVITY HasAttachment") = cActivity.HasAttachment
            cRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
            cRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
            cRow("ACTIVITY IsEvent") = cActivity.IsEvent
            cRow("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRow("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
            cRow("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
            cRow("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
            cRow("ACTIVITY IsPrivate") = cActivity.IsPrivate
            cRow("ACTIVITY IsTimeless") = cActivity.IsTimeless
            cRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRow("ACTIVITY Location") = cActivity.Location
            cRow("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
            cRow("ACTIVITY OccurTime") = cActivity.OccurTime
            cRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
            cRow("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRow("ACTIVITY OriginalTime") = cActivity.OriginalTime
            cRow("ACTIVITY Priority") = cActivity.Priority.ToString
            cRow("ACTIVITY PriorityId") = cActivity.PriorityId
            cRow("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
            cRow("ACTIVITY Regarding") = cActivity.Regarding
            cRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow("ACTIVITY ScheduledWith") = lScheduledWith
            cRow("ACTIVITY ScheduledWithEmail") = lScheduledWithEmail
            cRow("ACTIVITY ScheduledWithCompany") = lScheduledWithCompany
            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY SourceId") = cActivity.SourceId.ToString
            cRow("ACTIVITY StartTime") = cActivity.StartTime
            Dim cCal As Calendar
            cCal = New GregorianCalendar()
            ' The week number comes from OccurTime, not StartTime, under the same Monday-based
            ' rule that event rows use.
            cRow("ACTIVITY StartTimeWeek") = cCal.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
            cRow("ACTIVITY Type") = cActivity.Type.ToString
            cRow("ACTIVITY TypeId") = cActivity.TypeId
            cRow("ACTIVITY TypeName") = cActivity.TypeName
            cRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
            Try
                ' Details are stored as plain text, and DetailsIcon flags rows whose converted
                ' text is non-empty. If the conversion fails or a column is missing, the error is
                ' ignored and these columns are left as they were.
                cRow("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)

                If cRow("ACTIVITY Details") = String.Empty Then
                    cRow("ACTIVITY DetailsIcon") = False
                Else
                    cRow("ACTIVITY DetailsIcon") = True
                End If
            Catch ex As Exception
            End Try

            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Resolves an activity contact collection into a ContactList. When SetCurrent is True and the
    ''' application reference exists, it also makes that list the application's current contact list
    ''' under a ScheduleForList query and switches to the contact list view. The list is returned in
    ''' both cases.
    ''' </summary>
    Public Shared Function GetCurrentContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As ActivityContactCollection, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList
        Try
            ' A VB array is declared by its upper bound, so keys has Count + 1 slots and the loop
            ' fills indexes 0 to Count - 1.
            Dim keys(ActivityContactCollection.Count) As Global.System.Guid
            Dim i As Integer = 0
            For Each contact As ActivityContact In ActivityContactCollection
                keys(i) = contact.Key
                i += 1
            Next
            Dim contactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, keys)

            If SetCurrent Then
                If Not CommonPlugin.ACTAPP Is Nothing Then
                    CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(contactList, New SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.ScheduleForList), False)
                    CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                End If
            End If

            Return contactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gathers contact keys across many activities into one ContactList. Each activity's contacts
    ''' are read with GetActivityContactsFromDB. A contact on several activities is added once per
    ''' activity.
    ''' </summary>
    Public Shared Function GetCurrentContactsFromActivityList(ByVal HostFramework As Act.Framework.ActFramework, ByRef cActivityList() As Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim ActList As Object = New ArrayList
            For Each Act As Activity In cActivityList
                ' This Then branch is empty on purpose as the skip case. Private activities that
                ' the logged user did not organize add no keys, and only the Else branch collects
                ' them.
                If Act.IsPrivate = True And Act.IsLoggedUserOrganizer = False Then
                Else
                    For Each ActCon As ActivityContact In Act.GetActivityContactsFromDB
                        ActList.add(ActCon.Key)
                    Next
                End If
            Next

            ' The upper bound Count - 1 makes the array hold exactly the collected keys. When
            ' nothing was collected, it is a zero-length array.
            Dim keys(ActList.count - 1) As Global.System.Guid
            Dim i As Integer = 0
            For Each contact As Object In ActList
                keys(i) = contact
                i += 1
            Next

            Return HostFramework.Contacts.GetContactsByID(Nothing, keys)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a ContactList from the activity's user-type contacts plus its accessor. The first
    ''' pass counts the users, the second packs their keys from index 0, and the accessor goes at
    ''' index i, right after them. Example: two users fill slots 0 and 1 and the accessor fills slot
    ''' 2, in an array of four slots.
    ''' </summary>
    Public Shared Function GetUsers(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim ActCon As ActivityContact
            'create a key guid array.
            For Each ActCon In activity.ActivityContacts
                If ActCon.ContactType = ContactType.[User] Then
                    i = i + 1
                End If
            Next
            Dim keys(i + 1) As Global.System.Guid

            'load the key guid array

            For Each ActCon In activity.ActivityContacts
                If ActCon.ContactType = ContactType.[User] Then
                    keys(j) = ActCon.Key
                    j = j + 1
                End If
            Next

            keys(i) = activity.AccessorId

            'get the contact list
            Dim obCList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, keys)

            Return obCList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the activity's attendees, limited to ContactType.Contact when OnlyContacts is True,
    ''' with the accessor's key at the last index. Keys are packed from index 0, so filtered-out
    ''' contacts leave unfilled slots before the accessor.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim i As Integer = 0
            Dim ActCon As ActivityContact
            Dim lEnd As Integer

            'create a key guid array.
            lEnd = activity.ActivityContacts.Count
            ' IncludeScheduledFor only widens the array by one slot, and the accessor is written
            ' at index lEnd in both cases. Example: three contacts give lEnd 3 and four slots, or
            ' lEnd 4 and five slots when the flag is True.
            If IncludeScheduledFor = True Then
                lEnd = lEnd + 1
            End If
            Dim keys(lEnd) As Global.System.Guid

            'load the key guid array
            For Each ActCon In activity.ActivityContacts
                If OnlyContacts = True Then
                    If ActCon.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                        keys(i) = ActCon.Key
                        i = i + 1
                    End If
                Else
                    keys(i) = ActCon.Key
                    i = i + 1
                End If
            Next

            keys(lEnd) = activity.AccessorId

            'get the contact list
            Dim obCList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, keys)

            Return obCList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like the four-argument overload but leaves out the accessor: only attendee keys go in,
    ''' packed from index 0.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Activity, ByVal OnlyContacts As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim i As Integer = 0
            Dim ActCon As ActivityContact

            'create a key guid array.
            Dim keys(activity.ActivityContacts.Count) As Global.System.Guid

            'load the key guid array
            For Each ActCon In activity.ActivityContacts
                If OnlyContacts = True Then
                    If ActCon.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                        keys(i) = ActCon.Key
                        i = i + 1
                    End If
                Else
                    keys(i) = ActCon.Key
                    i = i + 1
                End If
            Next

            'get the contact list
            Dim obCList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, keys)

            Return obCList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
