' Turns activity-like data into rows of a DataTable whose columns are named "ACTIVITY ..." and
' gathers the people linked to an activity as contact lists. RefreshEventRow builds an "Event" row
' from one date field of a contact, while RefreshActivityRowAdd copies an ActivityTemplate into
' the row; both write between BeginEdit and EndEdit on the caller's row. The list helpers collect
' GUID keys from an activity's participants into an array and pass it to
' HostFramework.Contacts.GetContactsByID, and GetCurrentContacts can also make the result the
' application's current contact list. Groups and companies come straight from the activity, and
' opportunities are fetched by a late-bound call only when the entry assembly's version is above
' 12.0.0.0.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing

Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Collections
Imports System.Reflection

Imports Gallanex.Common.Classes.GallanexEntity
Imports Gallanex.Common.Classes.Contacts

Imports Act.Framework.Activities
Imports Act.Common
Imports Act.UI
Imports Act.UI.Common

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies

Imports Act.UI.UILookupManager

Partial Public Class Activities

#Region "REFRESH"

    ''' <summary>
    ''' Fills cRow as a calendar entry derived from the contact date field described by
    ''' cFieldDescrip. Most columns get fixed values or copies of oContact properties. Only the
    ''' occurrence times, week, month and, for annual rows, Duration depend on the field value. The
    ''' table must contain every "ACTIVITY ..." column written outside the inner Try, because a
    ''' missing column raises an error that the outer block rethrows.
    ''' </summary>
    Public Shared Sub RefreshEventRow(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByRef oContact As Act.Framework.Contacts.Contact, ByRef cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor, ByVal lShowActColorRules As Boolean, ByVal lAnnualOccurance As Boolean, ByVal CurrentScheduleYear As Integer)
        Try
            '-----------------------------------------------------------------------------------------
            cRow.BeginEdit()

            ' The same flag chooses between the two OccurTime calculations further down.
            cRow.Item("ACTIVITY AnnualDate") = lAnnualOccurance
            If lAnnualOccurance Then
            End If

            ' With no stored activity behind this row, every ID-type column takes the contact's
            ' ID.
            cRow.Item("ACTIVITY ACCESSORID") = oContact.ID
            cRow.Item("ACTIVITY AccessorName") = oContact.LastEditor
            cRow.Item("ACTIVITY EditDate") = oContact.LastModified
            cRow.Item("ACTIVITY AccessorActivityId") = oContact.ID
            cRow.Item("ACTIVITY ActivityId") = oContact.ID
            cRow.Item("ACTIVITY ActivityIdString") = oContact.ID.ToString
            cRow.Item("ACTIVITY ActivitySeriesAppliedId") = oContact.ID
            cRow.Item("ACTIVITY AlarmDue") = False
            cRow.Item("ACTIVITY AssociatedWith") = "AssociatedWith"
            cRow.Item("ACTIVITY BannerColor") = Color.HotPink.ToArgb
            cRow.Item("ACTIVITY IsCleared") = False
            cRow.Item("ACTIVITY CalendarAccessLevel") = ""
            cRow.Item("ACTIVITY CreateDate") = DateTime.Now

            cRow.Item("ACTIVITY Details") = ""
            cRow.Item("ACTIVITY Duration") = 0
            ' Duration was set to 0 just above, so DurationValue is 0 here. Ticks are divided by
            ' 10,000,000 to get seconds and then by 60 to get minutes, as in
            ' RefreshActivityRowAdd.
            cRow.Item("ACTIVITY DurationValue") = cRow.Item("ACTIVITY Duration") / 10000000 / 60
            cRow.Item("ACTIVITY DurationDaysUp") = 0
            cRow.Item("ACTIVITY EditDate") = oContact.LastModified
            cRow.Item("ACTIVITY EndTime") = DateTime.Now
            cRow.Item("ACTIVITY EventName") = cFieldDescrip.DisplayName  'Birthday
            ' Alarm, attachment, invitation, privacy and recurrence flags are fixed False, and the
            ' logged-user and organizer flags fixed True, for every event row.
            cRow.Item("ACTIVITY HasAttachment") = False
            cRow.Item("ACTIVITY IsAlarmCleared") = False
            cRow.Item("ACTIVITY IsAlarmed") = False
            cRow.Item("ACTIVITY IsEvent") = False
            cRow.Item("ACTIVITY IsInvitationAcknowledged") = False
            cRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = True
            cRow.Item("ACTIVITY IsLoggedUserOrganizer") = True
            cRow.Item("ACTIVITY IsLoggedUsersInstance") = True
            cRow.Item("ACTIVITY IsOrganizersInstance") = True

            cRow.Item("ACTIVITY IsPrivate") = False
            cRow.Item("ACTIVITY IsRecurEndless") = False
            cRow.Item("ACTIVITY IsRecurringEvent") = False
            cRow.Item("ACTIVITY IsTimeless") = False
            cRow.Item("ACTIVITY LeadMinutes") = 0
            cRow.Item("ACTIVITY Location") = oContact.Company


            If lAnnualOccurance Then
                '------------------------------------------------------------------------------------------------
                'for annual events, start date needs to be converted to this year
                'ex. original date field value 03/28/1950 -> annual occurance 03/28/<current year>
                '------------------------------------------------------------------------------------------------

                Dim CURRDATE As Date = DateTime.Parse(cFieldDescrip.GetValue(oContact).date)

                ' Duration is reused to hold the whole number of years between the stored year and
                ' CurrentScheduleYear. If the stored year is 40 years earlier, Duration becomes
                ' 40; a stored year after the schedule year gives a negative number.
                cRow.Item("ACTIVITY Duration") = CurrentScheduleYear - CURRDATE.Year
                ' AddYears moves the value into the schedule year and keeps the month, day and
                ' time. A 29 February value moved into a non-leap year becomes 28 February.
                CURRDATE = CURRDATE.AddYears(CurrentScheduleYear - CURRDATE.Year)
                ' Start and end are the same instant, so the annual row has no length.
                cRow.Item("ACTIVITY OccurTime") = CURRDATE
                cRow.Item("ACTIVITY OccurEndTime") = CURRDATE
            Else
                ' The field's date at midnight gets its time of day added back, rounded up to the
                ' next 10 minutes. For example, 14:03 is 843 minutes; 84.3 rounds up to 85, which
                ' gives 850 minutes, or 14:10. A time already on a 10-minute mark stays as it is.
                cRow.Item("ACTIVITY OccurTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date) _
                              .AddMinutes(Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)

                ' The end is computed the same way, so non-annual rows also start and end at the
                ' same moment.
                cRow.Item("ACTIVITY OccurEndTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date) _
                          .AddMinutes(Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)
            End If
            '----------------------------------------------------------------------------------------------
            cRow.Item("ACTIVITY Priority") = "Event"
            cRow.Item("ACTIVITY PriorityName") = "Event"
            ' A fixed sort key shared by every event row, so all of them sort together under the
            ' "Event" priority.
            cRow.Item("ACTIVITY PrioritySortId") = 99

            ' A field displayed as X gives Regarding "X event" and, below, Type "EventDate: X".
            cRow.Item("ACTIVITY Regarding") = cFieldDescrip.DisplayName & " event"
            ' ScheduledBy comes from the contact's record manager and ScheduledFor from its last
            ' editor, not from a calendar user.
            cRow.Item("ACTIVITY ScheduledBy") = oContact.RecordManager

            cRow.Item("ACTIVITY ScheduledFor") = oContact.LastEditor
            cRow.Item("ACTIVITY ScheduledWith") = oContact.FullName

            '-----------------------------------------------------------------------
            'ADDRESS (EMAIL)
            '----------------------------------------------------------------------
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") IsNot Nothing Then
                ' Each optional contact field is looked up by its table.column name. When the
                ' descriptor does not exist, the column keeps whatever value the row already held.
                cRow.Item("ACTIVITY ScheduledWithEmail") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(oContact)
            End If

            '-----------------------------------------------------------------------
            'COMPANY
            '----------------------------------------------------------------------
            cRow.Item("ACTIVITY ScheduledWithCompany") = oContact.Company

            '-----------------------------------------------------------------------
            'PHONE
            '----------------------------------------------------------------------
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE") IsNot Nothing Then
                cRow.Item("ACTIVITY ScheduledWithPhone") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE").GetValue(oContact)
            End If

            '-----------------------------------------------------------------------
            'Phone EXT
            '----------------------------------------------------------------------
            If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX") IsNot Nothing Then
                cRow.Item("ACTIVITY ScheduledWithPhoneExt") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX").GetValue(oContact)
            End If
            '---------------------------------------------------
            cRow.Item("ACTIVITY StartTime") = cFieldDescrip.GetValue(oContact)
            ' StartTime keeps the raw field value with its original year, but the week and month
            ' below come from OccurTime, so annual rows are placed in CurrentScheduleYear.
            Dim cCalendar As New Globalization.GregorianCalendar
            ' CalendarWeekRule.FirstDay with Monday as the first day means week 1 is the week that
            ' contains 1 January, and each later week starts on a Monday.
            cRow.Item("ACTIVITY StartTimeWeek") = cCalendar.GetWeekOfYear(cRow.Item("ACTIVITY OccurTime"), Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow.Item("ACTIVITY StartTimeMonth") = cRow.Item("ACTIVITY OccurTime").Month

            cRow.Item("ACTIVITY Type") = "EventDate: " & cFieldDescrip.DisplayName
            cRow.Item("ACTIVITY UseAllDayBanner") = False

            ' Details and DetailsIcon are written only when the table has them, because
            ' Columns(name) returns Nothing for an unknown name. Errors here are swallowed so the
            ' row still reaches EndEdit.
            Try
                If cRow.Table.Columns("ACTIVITY Details") IsNot Nothing Then
                    cRow.Item("ACTIVITY Details") = ""
                End If

                If cRow.Table.Columns("ACTIVITY DetailsIcon") IsNot Nothing Then
                    cRow.Item("ACTIVITY DetailsIcon") = False
                End If
            Catch ex As Exception
                'do nothing
            End Try

            ' Commits the values proposed since BeginEdit.
            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies an activity template into cRow. Participants are folded into summary strings, most
    ''' properties are copied one to one, OccurTime feeds the week and month columns, and the RTF
    ''' details are turned into plain text with the supplied RichTextBox.
    ''' </summary>
    Public Shared Sub RefreshActivityRowAdd(ByRef cRow As DataRow, ByRef cActivity As ActivityTemplate, ByVal lShowActColorRules As Boolean, ByVal lPullContactFields As Boolean, ByVal RTFBox As System.Windows.Forms.RichTextBox)
        Try
            '-----------------------------------------------------------------------------------------
            cRow.BeginEdit()

            ' The template object itself is stored when the table has an ACTActivity column, so
            ' the row carries a reference to it.
            If cRow.Table.Columns("ACTActivity") IsNot Nothing Then
                cRow.Item("ACTActivity") = cActivity
            End If

            Dim cActContact As Act.Framework.Activities.ActivityContact
            Dim scheduledwith As String = String.Empty
            Dim scheduledwithemail As String = String.Empty
            Dim scheduledwithcompany As String = String.Empty

            Dim custom1 As String = ""
            Dim custom2 As String = ""

            ' The first participant supplies name, email and company; later participants only add
            ' their names, joined by commas with no space. Participants A, B and C give "A,B,C"
            ' with A's email and company. If a participant's DisplayName is empty, scheduledwith
            ' stays empty, so the next participant is treated as the first and sets email and
            ' company.
            For Each cActContact In cActivity.ActivityContacts
                If scheduledwith = String.Empty Then
                    scheduledwith = cActContact.DisplayName
                    scheduledwithemail = cActContact.EmailAddress
                    scheduledwithcompany = CType(cActContact.CompanyName, String)
                Else
                    scheduledwith = scheduledwith & ("," & cActContact.DisplayName)
                End If
            Next

            If lPullContactFields Then
            End If

            cRow.Item("ACTIVITY CUSTOM1") = custom1
            cRow.Item("ACTIVITY CUSTOM2") = custom2

            cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRow.Item("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow.Item("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue

            '-----------------------------------------------------------
            'get activity color
            '----------------------------------------------------------
            cRow.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb

            Dim lCleared As Boolean = False

            lCleared = False
            lCleared = cActivity.IsCleared
            cRow.Item("ACTIVITY IsCleared") = lCleared

            cRow.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            ' CreateDate and EditDate record when the row was filled, not when the activity was
            ' created or edited.
            cRow.Item("ACTIVITY CreateDate") = DateTime.Now

            cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId


            ' Duration is copied unchanged, while DurationValue below is converted from ticks to
            ' minutes. For example, 18,000,000,000 ticks divided by 10,000,000 is 1,800 seconds,
            ' and divided by 60 is 30 minutes.
            cRow.Item("ACTIVITY Duration") = cActivity.Duration

            '------------------------------------------
            'get valueDuration (convert to minutes)
            cRow.Item("ACTIVITY DurationValue") = (cActivity.DurationValue / 10000000) / 60
            cRow.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp

            cRow.Item("ACTIVITY EditDate") = DateTime.Now
            cRow.Item("ACTIVITY EndTime") = cActivity.EndTime
            cRow.Item("ACTIVITY ExternalId") = cActivity.ExternalId
            cRow.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
            cRow.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
            cRow.Item("ACTIVITY IsAlarmed") = cActivity.IsAlarmed

            cRow.Item("ACTIVITY IsEvent") = cActivity.IsEvent
            cRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRow.Item("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
            cRow.Item("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
            cRow.Item("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance

            cRow.Item("ACTIVITY IsPrivate") = cActivity.IsPrivate
            cRow.Item("ACTIVITY IsTimeless") = cActivity.IsTimeless
            cRow.Item("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRow.Item("ACTIVITY Location") = cActivity.Location
            cRow.Item("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
            ' OccurTime also drives StartTimeWeek and StartTimeMonth below, so those columns
            ' follow the occurrence and not StartTime.
            cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime

            cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime

            cRow.Item("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRow.Item("ACTIVITY OriginalTime") = cActivity.OriginalTime
            ' Priority, RecurPeriod, Type, InvitationStatus and SourceId are stored in their
            ' string forms, while PriorityId and TypeId keep the raw ids.
            cRow.Item("ACTIVITY Priority") = cActivity.Priority.ToString
            cRow.Item("ACTIVITY PriorityId") = cActivity.PriorityId
            cRow.Item("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
            cRow.Item("ACTIVITY Regarding") = cActivity.Regarding
            cRow.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor

            ' The participant summary built above fills the ScheduledWith columns, but the phone
            ' still comes from the template.
            cRow.Item("ACTIVITY ScheduledWith") = scheduledwith
            cRow.Item("ACTIVITY ScheduledWithEmail") = scheduledwithemail
            cRow.Item("ACTIVITY ScheduledWithCompany") = scheduledwithcompany
            cRow.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone

            cRow.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString


            cRow.Item("ACTIVITY StartTime") = cActivity.StartTime
            Dim cCalendar As New Globalization.GregorianCalendar
            ' The week rule is the same as in RefreshEventRow: week 1 contains 1 January and weeks
            ' start on Monday, so rows from both methods group alike.
            cRow.Item("ACTIVITY StartTimeWeek") = cCalendar.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

            cRow.Item("ACTIVITY Type") = cActivity.Type.ToString
            cRow.Item("ACTIVITY TypeId") = cActivity.TypeId
            cRow.Item("ACTIVITY TypeName") = cActivity.TypeName
            cRow.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

            ' If converting the details or writing either column fails, the failure is ignored and
            ' Details and DetailsIcon keep their earlier values; the rest of the row is still
            ' committed.
            Try
                '-----------------------------------
                'GET DETAILS FROM RTF
                '------------------------------------
                cRow.Item("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)

                ' DetailsIcon is True exactly when the plain-text details are non-empty.
                If cRow.Item("ACTIVITY Details") = String.Empty Then
                    cRow.Item("ACTIVITY DetailsIcon") = False
                Else
                    cRow.Item("ACTIVITY DetailsIcon") = True
                End If
            Catch ex As Exception

            End Try

            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "GET LISTS"

    ''' <summary>
    ''' Collects each participant's key from the collection and fetches those contacts. When
    ''' SetCurrent is True, it also switches the UI to the contact list view and makes the fetched
    ''' list the current one.
    ''' </summary>
    Shared Function GetCurrentContacts(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal ActivityContactCollection As ActivityContactCollection, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList
        Try

            ' The upper bound is Count, so the array has one slot more than there are
            ' participants; the keys fill indices 0 to Count-1.
            Dim ActiveContacts(ActivityContactCollection.Count) As Guid
            Dim lX As Integer = 0
            For Each cActivityContact As ActivityContact In ActivityContactCollection
                ActiveContacts(lX) = cActivityContact.Key
                lX = lX + 1
            Next

            Dim lContacts As Act.Framework.Contacts.ContactList
            lContacts = HostFramework.Contacts.GetContactsByID(Nothing, ActiveContacts)

            'Now we actually set the currenct action list
            If SetCurrent Then
                ' Only this branch touches HostApplication; when SetCurrent is False the method
                ' just returns the fetched list.
                HostApplication.UIContactManager.ShowListView()
                HostApplication.ApplicationState.SetCurrentContactList(lContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, SimpleContactQuery.ContactQueryType.SimpleContacts), False)
            End If


            Return lContacts

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' GET current contac LIST
    ''' </summary>
    ''' <param name="cActivityList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function GetCurrentContactsFromActivityList(ByVal HostFramework As ActFramework, ByRef cActivityList() As Activity) As Act.Framework.Contacts.ContactList
        ' Gathers contact keys from every readable activity in cActivityList and fetches them all
        ' in a single GetContactsByID call. The keys go into an ArrayList first because their
        ' total is unknown until every activity has been read. A contact linked to several
        ' activities is added once for each of them.
        Try
            Dim cContactList

            Dim cActivity As Activity
            Dim cActivityContact As ActivityContact
            Dim cActivityContactCollection As ActivityContactCollection
            Dim lContactID
            Dim lContactArray() As Guid
            cContactList = New ArrayList

            '----------------------------------------------
            'GET contact COLLECTION FROM each ACTIVITY
            '----------------------------------------------
            For Each cActivity In cActivityList
                ' An activity that is private and not organized by the logged user is skipped. And
                ' does not short-circuit, so both properties are read every time.
                If cActivity.IsPrivate = True And cActivity.IsLoggedUserOrganizer = False Then
                    'the contact cannot be retrieved
                Else
                    cActivityContactCollection = cActivity.GetActivityContactsFromDB()
                    For Each cActivityContact In cActivityContactCollection
                        'add the contactID to the contact list
                        cContactList.add(cActivityContact.Key)
                    Next
                End If

            Next

            '---------------------------------------------------------
            'NOW Iterate THROUGH EACH CONTACT ID AND ADD IT TO THE ID ARRAY
            '----------------------------------------------------------
            ReDim lContactArray(cContactList.count - 1)
            ' The array was sized to exactly the collected count, so every slot is filled; with no
            ' keys the upper bound is -1 and the array is empty.
            Dim lX As Integer = 0
            For Each lContactID In cContactList
                lContactArray(lX) = lContactID
                lX = lX + 1
            Next lContactID

            Return HostFramework.Contacts.GetContactsByID(Nothing, lContactArray)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the list of user-type participants plus the activity's accessor and fetches them as
    ''' contacts. The first pass counts users to size the array, and the second pass fills it.
    ''' </summary>
    Shared Function GetUsers(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim myActivityContact As ActivityContact
            Dim X As Integer = 0
            Dim nUser As Integer = 0

            For Each myActivityContact In activity.ActivityContacts
                If myActivityContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                    nUser += 1
                End If
            Next
            'add one for the logged user
            Dim UserArray(nUser + 1) As Guid
            For Each myActivityContact In activity.ActivityContacts
                If myActivityContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                    UserArray(X) = myActivityContact.Key
                    X = X + 1
                End If
            Next
            ' The accessor goes at index nUser, right after the users. With 2 users the array has
            ' indices 0 to 3: users take 0 and 1, the accessor takes 2, and index 3 is left unset.
            UserArray(nUser) = activity.AccessorId
            Return HostFramework.Contacts.GetContactsByID(Nothing, UserArray)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches the activity's participants, either all of them or only those of type Contact, and
    ''' can add the activity's accessor at the end.
    ''' </summary>
    Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activity As Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean) As Act.Framework.Contacts.ContactList
        Try

            Dim ActiveContacts() As Guid

            Dim myActContact As ActivityContact
            Dim lContacts As Act.Framework.Contacts.ContactList

            Dim nCount As Integer
            Dim nX As Integer

            'redim it to the number of activity contacts
            nCount = activity.ActivityContacts.Count - 1
            ' With 3 participants nCount is 2, giving indices 0 to 2. With IncludeScheduledFor it
            ' becomes 3, which adds index 3 for the accessor.
            If IncludeScheduledFor = True Then nCount = nCount + 1

            ReDim ActiveContacts(nCount)

            nX = 0
            For Each myActContact In activity.ActivityContacts
                ' When OnlyContacts is True, matching keys are packed from index 0 and any slots
                ' they do not reach stay unset. The accessor is still written to the last index,
                ' not straight after them.
                If OnlyContacts = True Then
                    'Only contacts
                    If myActContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                        ActiveContacts(nX) = myActContact.Key
                        nX = nX + 1
                    End If
                Else
                    'Every type of contact
                    ActiveContacts(nX) = myActContact.Key
                    nX = nX + 1
                End If
            Next

            If IncludeScheduledFor = True Then
                ActiveContacts(nCount) = activity.AccessorId
            End If
            lContacts = HostFramework.Contacts.GetContactsByID(Nothing, ActiveContacts)
            Return lContacts
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like the four-parameter overload without the accessor. The array's upper bound is
    ''' Count, so it has one slot more than there are participants, and filtering by OnlyContacts
    ''' can leave more slots unset.
    ''' </summary>
    Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activity As Activity, ByVal OnlyContacts As Boolean) As Act.Framework.Contacts.ContactList
        Try
            'SET UP AN ARRAY WITH THE CONTACT IDS FOR USE IN A QUERY TO GET THE CURRENT CONTACTS

            Dim ActiveContacts() As Guid

            Dim myActContact As ActivityContact
            Dim lContacts As Act.Framework.Contacts.ContactList

            Dim nCount As Integer
            Dim nX As Integer

            nCount = activity.ActivityContacts.Count

            ReDim ActiveContacts(nCount)
            nX = 0
            For Each myActContact In activity.ActivityContacts
                If OnlyContacts = True Then
                    'Only contacts
                    If myActContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                        ActiveContacts(nX) = myActContact.Key
                        nX = nX + 1
                    End If
                Else
                    'Every type of contact
                    ActiveContacts(nX) = myActContact.Key
                    nX = nX + 1
                End If
            Next
            lContacts = HostFramework.Contacts.GetContactsByID(Nothing, ActiveContacts)
            Return lContacts

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches every participant regardless of type. The array's upper bound is Count, so the keys
    ''' fill indices 0 to Count-1 and the last slot stays unset.
    ''' </summary>
    Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Contacts.ContactList
        Try
            'SET UP AN ARRAY WITH THE CONTACT IDS FOR USE IN A QUERY TO GET THE CURRENT CONTACTS
            Dim ActiveContacts() As Guid
            Dim myActContact As ActivityContact
            Dim lContacts As Act.Framework.Contacts.ContactList
            Dim nCount As Integer
            Dim nX As Integer

            nCount = activity.ActivityContacts.Count

            ReDim ActiveContacts(nCount)
            nX = 0
            For Each myActContact In activity.ActivityContacts
                ActiveContacts(nX) = myActContact.Key
                nX = nX + 1
            Next
            lContacts = HostFramework.Contacts.GetContactsByID(Nothing, ActiveContacts)
            Return lContacts
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Passes straight through to the activity's GetGroups and rethrows any exception.
    ''' </summary>
    Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Groups.GroupList
        Try
            Return activity.GetGroups()

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Passes straight through to the activity's GetCompanies and rethrows any exception.
    ''' </summary>
    Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Companies.CompanyList
        Try
            Return activity.GetCompanies()
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Get all opportunities associated with the activity
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="activity"></param>
    ''' <returns></returns>
    ''' <remarks>Requires 12.xx api</remarks>
    Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Opportunities.OpportunityList
        ' Returns the activity's opportunities, or Nothing when the entry assembly's version does
        ' not pass the check below.
        Try
            Dim oOpportunities As Act.Framework.Opportunities.OpportunityList = Nothing
            If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New System.Version(12, 0, 0, 0) Then
                ' CallByName resolves GetOpportunities by name at run time, so this line needs no
                ' compile-time reference to that method. The result is then cast to
                ' OpportunityList.
                oOpportunities = CType(CallByName(activity, "GetOpportunities", CallType.Method), OpportunityList)
            End If

            Return oOpportunities
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


End Class
