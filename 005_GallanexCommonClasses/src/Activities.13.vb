' Fills calendar DataRows with activity-style columns and looks up the contacts behind activities.
' RefreshEventRow builds an event row from one date field of a contact, while
' RefreshActivityRowAdd copies an activity template into the same "ACTIVITY ..." columns, so the
' row's table must define those columns or the DataRow indexer throws. Both wrap their writes in
' BeginEdit/EndEdit and derive week and month from the occurrence time. The Get functions collect
' Guid keys from activities, contact lists or an ID string into an array and pass it to
' GetContactsByID, optionally making the result current in the host application.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Partial Public Class Activities

    ''' <summary>
    ''' Turns one date field of a contact into a row shaped like an activity, so contact dates can
    ''' sit beside real activities in the same table. When lAnnualOccurance is set, the date is
    ''' moved into CurrentScheduleYear; otherwise it keeps its own year and is rounded to a
    ''' ten-minute slot. Any failure is rethrown to the caller.
    ''' </summary>
    Public Shared Sub RefreshEventRow(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByRef oContact As Contact, ByRef cFieldDescrip As ContactFieldDescriptor, _
                                ByVal lShowActColorRules As Boolean, ByVal lAnnualOccurance As Boolean, ByVal CurrentScheduleYear As Int32)
        Try

            ' Column writes are held as a proposed version until EndEdit, so readers of the row
            ' see the new values together.
            cRow.BeginEdit()
            cRow("ACTIVITY AnnualDate") = lAnnualOccurance
            ' Each ID-type column gets the contact's ID, which lets the row be traced back to the
            ' contact instead of to an activity.
            cRow("ACTIVITY ACCESSORID") = oContact.ID
            cRow("ACTIVITY AccessorName") = oContact.LastEditor
            cRow("ACTIVITY EditDate") = oContact.LastModified
            cRow("ACTIVITY AccessorActivityId") = oContact.ID
            cRow("ACTIVITY ActivityId") = oContact.ID
            cRow("ACTIVITY ActivityIdString") = oContact.ID.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = oContact.ID
            cRow("ACTIVITY AlarmDue") = False
            cRow("ACTIVITY AssociatedWith") = "AssociatedWith"
            ' Every row built here gets the same fixed banner colour, stored as an ARGB integer
            ' like the activity rows.
            cRow("ACTIVITY BannerColor") = Color.HotPink.ToArgb
            cRow("ACTIVITY IsCleared") = False
            cRow("ACTIVITY CalendarAccessLevel") = ""
            cRow("ACTIVITY CreateDate") = Date.Now
            cRow("ACTIVITY Details") = ""
            cRow("ACTIVITY Duration") = 0
            ' Duration is treated as 100-nanosecond ticks: divide by 10,000,000 for seconds, then
            ' by 60 for minutes, and by 60 again for hours. Duration was just set to 0, so both
            ' values are 0 here.
            cRow("ACTIVITY DurationValue") = cRow("ACTIVITY Duration") / 10000000 / 60
            cRow("ACTIVITY DurationValueHours") = (cRow("ACTIVITY Duration") / 10000000 / 60) / 60
            cRow("ACTIVITY DurationDaysUp") = 0
            cRow("ACTIVITY EditDate") = oContact.LastModified
            cRow("ACTIVITY EndTime") = Date.Now
            cRow("ACTIVITY EventName") = cFieldDescrip.DisplayName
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
            cRow("ACTIVITY Location") = oContact.Company
            ' For a yearly date, Duration is overwritten with the number of years since the stored
            ' date. A stored year of 1990 with a schedule year of 2024 gives Duration 34 and an
            ' OccurTime moved to 2024. AddYears turns a 29 February date into 28 February in a
            ' non-leap year.
            If lAnnualOccurance Then
                ' The field value is used late-bound: its date part is converted to text and
                ' parsed back with the current culture.
                Dim mDate As DateTime = DateTime.Parse(cFieldDescrip.GetValue(oContact).date)
                cRow("ACTIVITY Duration") = CurrentScheduleYear - mDate.Year
                mDate = mDate.AddYears(CurrentScheduleYear - mDate.Year)
                cRow("ACTIVITY OccurTime") = mDate
                cRow("ACTIVITY OccurEndTime") = mDate
            Else
                ' The time of day is rounded up to the next ten-minute mark and added to the date
                ' part. 9:03 is 543 minutes, which gives 54.3, then 55, then 550 minutes, so the
                ' time becomes 9:10. 9:00 stays 9:00. Start and end are set to the same value, so
                ' the event has no length.
                cRow("ACTIVITY OccurTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)
                cRow("ACTIVITY OccurEndTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)
            End If
            cRow("ACTIVITY Priority") = "Event"
            cRow("ACTIVITY PriorityName") = "Event"
            cRow("ACTIVITY PrioritySortId") = 99
            cRow("ACTIVITY Regarding") = cFieldDescrip.DisplayName & " event"
            cRow("ACTIVITY ScheduledBy") = oContact.RecordManager
            cRow("ACTIVITY ScheduledFor") = oContact.LastEditor
            cRow("ACTIVITY ScheduledWith") = oContact.FullName
            ' The optional email, phone and extension fields are written only when their
            ' descriptor exists. If a descriptor is missing, that column keeps whatever value the
            ' row already had.
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") IsNot Nothing Then cRow("ACTIVITY ScheduledWithEmail") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(oContact)
            cRow("ACTIVITY ScheduledWithCompany") = oContact.Company
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE") IsNot Nothing Then cRow("ACTIVITY ScheduledWithPhone") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE").GetValue(oContact)
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX") IsNot Nothing Then cRow("ACTIVITY ScheduledWithPhoneExt") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX").GetValue(oContact)
            ' StartTime holds the raw field value. OccurTime holds the shifted or rounded value
            ' used for the week and month below.
            cRow("ACTIVITY StartTime") = cFieldDescrip.GetValue(oContact)
            Dim c As Calendar
            c = New GregorianCalendar
            ' Week 1 is the week that contains 1 January, and weeks start on Monday. If 1 January
            ' is a Sunday, that day is week 1 and 2 January is week 2.
            cRow("ACTIVITY StartTimeWeek") = c.GetWeekOfYear(cRow("ACTIVITY OccurTime"), CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow("ACTIVITY StartTimeMonth") = cRow("ACTIVITY OccurTime").Month
            cRow("ACTIVITY Type") = "EventDate: " & cFieldDescrip.DisplayName
            cRow("ACTIVITY UseAllDayBanner") = False
            ' The detail columns are written only when the table has them. Any error in this block
            ' is ignored, so the row still reaches EndEdit.
            Try
                If cRow.Table.Columns("ACTIVITY Details") IsNot Nothing Then cRow("ACTIVITY Details") = ""
                If cRow.Table.Columns("ACTIVITY DetailsIcon") IsNot Nothing Then cRow("ACTIVITY DetailsIcon") = False
            Catch ex As Exception
            End Try
            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies an activity template into the row, summarising its contacts and reducing its details
    ''' to plain text. RTFBox is passed through to the RTF conversion. A failure outside the details
    ''' block is rethrown.
    ''' </summary>
    Public Shared Sub RefreshActivityRowAdd(ByRef cRow As DataRow, ByRef cActivity As Act.Framework.Activities.ActivityTemplate, _
        ByVal lShowActColorRules As Boolean, ByVal lPullContactFields As Boolean, ByVal RTFBox As RichTextBox)
        Try
            cRow.BeginEdit()
            ' When the table has an ACTActivity column, it holds the template object itself for
            ' later use by callers.
            If cRow.Table.Columns("ACTActivity") IsNot Nothing Then cRow("ACTActivity") = cActivity
            Dim lContact As Act.Framework.Activities.ActivityContact
            Dim sPrimeContact As String = String.Empty
            Dim sContactEmail As String = String.Empty
            Dim sContactPhone As String = String.Empty
            Dim sPhoneExt As String = ""
            Dim sPrimeCompany As String = ""


            sPrimeContact = String.Empty
            sContactEmail = String.Empty
            sContactPhone = String.Empty


            sPhoneExt = ""
            sPrimeCompany = ""

            ' The first contact with a non-empty display name supplies the email and company.
            ' Later contacts only add their names, separated by commas, so contacts A, B and C
            ' give "A,B,C" with A's email. With no contacts, all three values stay empty.
            For Each lContact In cActivity.ActivityContacts
                If sPrimeContact = String.Empty Then
                    sPrimeContact = lContact.DisplayName
                    sContactEmail = lContact.EmailAddress
                    sPrimeCompany = lContact.CompanyName
                Else
                    sPrimeContact = sPrimeContact & "," & lContact.DisplayName
                End If

            Next

            cRow("ACTIVITY CUSTOM1") = sPhoneExt
            ' The company of the first contact is written both here and to ScheduledWithCompany.
            cRow("ACTIVITY CUSTOM2") = sPrimeCompany

            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            Dim lActCleared As Boolean = False
            lActCleared = cActivity.IsCleared
            cRow("ACTIVITY IsCleared") = lActCleared
            cRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            ' CreateDate and EditDate get the time of this refresh, not values taken from the
            ' activity.
            cRow("ACTIVITY CreateDate") = Date.Now
            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow("ACTIVITY Duration") = cActivity.Duration
            ' DurationValue is converted from ticks the same way as in RefreshEventRow:
            ' 18,000,000,000 ticks is 1,800 seconds, which is 30 minutes or 0.5 hours.
            cRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
            cRow("ACTIVITY DurationValueHours") = (cActivity.DurationValue / 10000000 / 60) / 60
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
            ' ScheduledWith holds the comma-joined names built above, and the email and company
            ' come from the first contact. The phone still comes from the template.
            cRow("ACTIVITY ScheduledWith") = sPrimeContact
            cRow("ACTIVITY ScheduledWithEmail") = sContactEmail
            cRow("ACTIVITY ScheduledWithCompany") = sPrimeCompany
            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY SourceId") = cActivity.SourceId.ToString
            cRow("ACTIVITY StartTime") = cActivity.StartTime
            Dim c As Calendar
            c = New GregorianCalendar
            ' This uses the same Monday-based week rule as the event rows, applied to the
            ' template's OccurTime.
            cRow("ACTIVITY StartTimeWeek") = c.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
            cRow("ACTIVITY Type") = cActivity.Type.ToString
            cRow("ACTIVITY TypeId") = cActivity.TypeId
            cRow("ACTIVITY TypeName") = cActivity.TypeName
            cRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
            ' Details are reduced to plain text by their opening text: an RTF header, then an HTML
            ' doctype, then any closing span tag. Anything else passes through unchanged. If
            ' Details is Nothing, StartsWith throws, the error is ignored, and both detail columns
            ' stay untouched.
            Try
                Dim lString As String = cActivity.Details

                If lString.StartsWith("{\rtf") Then
                    lString = RTF.ConvertRTFtoTXT(lString, RTFBox)
                ElseIf lString.StartsWith("<!DOCTYPE html") Then
                    lString = RTF.ConvertHTMLtoTXT(lString)
                ElseIf lString.ToString.Contains("</span>") Then
                    lString = RTF.ConvertSpantoTXT(lString)
                End If
                cRow("ACTIVITY Details") = lString

                ' DetailsIcon is True only when the converted text is not empty, so markup that
                ' converts to nothing shows no icon.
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

    ''' <summary>
    ''' Parses CurrentIDString as a Guid, and a badly formed string makes the Guid constructor
    ''' throw. The first contact found for that ID is returned. When SetCurrent is set, that contact
    ''' is first made the application's current contact and Update is called on it.
    ''' </summary>
    Public Shared Function GetCurrentContact(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentIDString As String, ByVal SetCurrent As Boolean) As Contact
        Try
            Dim cContactList As Act.Framework.Contacts.ContactList
            Dim cIDs(0) As Guid
            cIDs(0) = New Guid(CurrentIDString)

            cContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            If SetCurrent = True Then
                HostApplication.ApplicationState.CurrentContact = cContactList(0)
                HostApplication.ApplicationState.CurrentContact.Update()
            End If
            Return cContactList(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds one Guid slot for each activity contact, in collection order, and looks them up
    ''' together.
    ''' </summary>
    Public Shared Function GetCurrentContacts(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As Act.Framework.Activities.ActivityContactCollection, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim cIDs(ActivityContactCollection.Count - 1) As Guid
            Dim x As Integer = 0

            For Each lContact As Act.Framework.Activities.ActivityContact In ActivityContactCollection
                cIDs(x) = lContact.Key
                x = x + 1
            Next

            Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            If SetCurrent = True Then
                ' When SetCurrent is set, the contact list view is shown before the looked-up list
                ' is made the current contact list.
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, cContactList)
            End If
            Return cContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gathers the contact keys of every activity the logged user may see and looks them all up in
    ''' one call. A contact linked to several activities is added once for each activity. An empty
    ''' input gives a zero-length ID array.
    ''' </summary>
    Public Shared Function GetCurrentContactsFromActivityList(ByVal HostFramework As Act.Framework.ActFramework, ByRef cActivityList As Act.Framework.Activities.Activity()) As Act.Framework.Contacts.ContactList
        Try
            Dim cKeys As Object = New ArrayList

            For Each lActivity As Act.Framework.Activities.Activity In cActivityList
                ' Both conditions are always evaluated because And does not short-circuit. A
                ' private activity is skipped only when the logged user is not its organizer.
                If lActivity.IsPrivate And Not lActivity.IsLoggedUserOrganizer Then
                    ' private activities of other users are skipped
                Else
                    ' Contacts are read from the database for each visible activity, not from the
                    ' in-memory collection.
                    Dim cActContacts As Act.Framework.Activities.ActivityContactCollection = lActivity.GetActivityContactsFromDB()
                    For Each lContact As Act.Framework.Activities.ActivityContact In cActContacts
                        cKeys.Add(lContact.Key)
                    Next
                End If
            Next

            ' The late-bound ArrayList is copied into a typed Guid array because GetContactsByID
            ' takes Guids.
            Dim cIDs(cKeys.Count - 1) As Guid
            Dim y As Integer = 0
            For Each oKey As Object In cKeys
                cIDs(y) = oKey
                y = y + 1
            Next

            Return HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The first pass counts the entries whose ContactType is 1, so the array can be sized before
    ''' the second pass fills it. Those entries fill indices 0 to ContactCount - 1, and AccessorId
    ''' goes at index ContactCount. With two such entries among five, indices 0 and 1 hold them and
    ''' index 2 holds the accessor.
    ''' </summary>
    Public Shared Function GetUsers(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim x As Integer = 0
            Dim ContactCount As Integer = 0
            Dim lContact As Act.Framework.Activities.ActivityContact
            For Each lContact In activity.ActivityContacts
                If lContact.ContactType = 1 Then
                    ContactCount = ContactCount + 1
                End If
            Next
            Dim cIDs(ContactCount + 1) As Guid

            For Each lContact In activity.ActivityContacts
                If lContact.ContactType = 1 Then
                    cIDs(x) = lContact.Key
                    x = x + 1
                End If
            Next
            cIDs(ContactCount) = activity.AccessorId
            Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            Return cContactList
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The array's upper bound is the activity's contact count minus one, plus the count of the
    ''' extra list, plus one when IncludeScheduledFor is set. Activity contacts come first, either
    ''' all of them or only those with ContactType 0, then the extra list's IDs, then AccessorId at
    ''' the last index. With 3 activity contacts, 2 listed contacts and IncludeScheduledFor set, the
    ''' bound is 5: slots 0 to 2 hold activity contacts, 3 to 4 hold list contacts, and 5 holds the
    ''' accessor.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean, ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList
        Try
            Dim x As Integer
            x = activity.ActivityContacts.Count - 1 + cContactList.Count
            If IncludeScheduledFor = True Then
                x = x + 1
            End If
            Dim cIDs(x) As Guid
            Dim y As Integer = 0

            For Each lContact As Act.Framework.Activities.ActivityContact In activity.ActivityContacts
                If OnlyContacts = True Then
                    If lContact.ContactType = 0 Then
                        cIDs(y) = lContact.Key
                        y = y + 1
                    End If
                Else
                    cIDs(y) = lContact.Key
                    y = y + 1
                End If
            Next
            For Each lContact As Act.Framework.Contacts.Contact In cContactList
                cIDs(y) = lContact.ID
                y = y + 1
            Next

            If IncludeScheduledFor = True Then
                cIDs(x) = activity.AccessorId
            End If
            Dim cContactList2 As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            Return cContactList2
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like the overload above without an extra list. With 3 activity contacts and
    ''' IncludeScheduledFor set, the bound is 3 and AccessorId goes at index 3, just after the
    ''' contacts.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim x As Integer
            x = activity.ActivityContacts.Count - 1

            If IncludeScheduledFor = True Then
                x = x + 1
            End If
            Dim cIDs(x) As Guid
            Dim y As Integer = 0

            For Each lContact As Act.Framework.Activities.ActivityContact In activity.ActivityContacts
                If OnlyContacts = True Then
                    If lContact.ContactType = 0 Then
                        cIDs(y) = lContact.Key
                        y = y + 1
                    End If
                Else
                    cIDs(y) = lContact.Key
                    y = y + 1
                End If
            Next

            If IncludeScheduledFor = True Then
                cIDs(x) = activity.AccessorId
            End If
            Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            Return cContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Looks up only the activity's own contacts: all of them, or only those with ContactType 0
    ''' when OnlyContacts is set. An activity with no contacts gives a bound of -1, which makes an
    ''' empty array.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim x As Integer

            x = activity.ActivityContacts.Count - 1

            Dim cIDs(x) As Guid
            Dim y As Integer = 0

            For Each lContact As Act.Framework.Activities.ActivityContact In activity.ActivityContacts
                If OnlyContacts = True Then
                    If lContact.ContactType = 0 Then
                        cIDs(y) = lContact.Key
                        y = y + 1
                    End If
                Else
                    cIDs(y) = lContact.Key
                    y = y + 1
                End If
            Next

            Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
            Return cContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
