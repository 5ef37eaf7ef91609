' Turns Act activities into DataRow values for list, grid and calendar display.
' PopulateActivityRowSchedule is the entry point: it calls PopulateDataRowFromActivity to copy
' activity properties into the row. That method in turn calls GetMultipleContactNames for the
' scheduled-with text. If contact fields are wanted, they are pulled in afterwards. For a short
' timed activity with an All Day banner, the same steps fill a second row that is flagged as a
' banner and added to the same table. The rows must already carry the named "ACTIVITY ..."
' columns, and the code reads the shared values g_IncludeGroupTimelessOccurrenceToday and
' UnAssignedResourceText.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Extensibility
Imports Act.Framework.ActivityResources
Imports Act.Framework.Activities

Imports Act.Shared.Collections
Imports Act.Shared.Enumerations

Imports Act.UI
Imports Act.UI.Core
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports System.Globalization

Imports Gallanex.Common.Dialogs.FORM_VIEWS
Imports Gallanex.Common.Interfaces
Imports Gallanex.Common.Classes.Extensions
Imports Gallanex.Common.Enumerations
Imports Gallanex.Common.Security
Imports Gallanex.Common.Controls
Imports Act.Shared
Imports Gallanex.Common.Utilities

#End Region ' Imports

Partial Public Class Activities

#Region " Fields "

#End Region ' Fields

#Region " Methods "

#Region " Private Methods "

#Region " Multiple Contacts "

    ''' <summary>
    '''     Get a String with all the contact names for a specific activity.
    ''' </summary>
    ''' <param name="HostFramework">The ACT Framework object.</param>
    ''' <param name="cActivity">The activity to get the contacts from.</param>
    ''' <param name="sDividerCharacter">The character to divide/space contact names with.</param>
    ''' <param name="sContactsDisplayOrder">String detailing how conact names should be displayed.</param>
    ''' <returns>A string with all the contact names.</returns>
    Friend Shared Function GetMultipleContactNames(ByVal HostFramework As ActFramework, _
      ByVal cActivity As Activity, ByVal sDividerCharacter As String, _
      ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String

        ' Any exception is logged under the method's name and control falls through to the final
        ' Return Nothing, so callers get Nothing rather than an exception.
        Try

            ' Exactly one contact short-circuits to the activity's own ScheduledWith text with no
            ' divider; every other count, zero included, goes through a sorted lookup of the
            ' contacts by ID.
            If (cActivity.ActivityContacts.Count <> 1) Then

                Dim sActivityContacts As String = String.Empty

                ' Get list of contact IDs from the array of activity contracts.
                Dim aContactIDs(cActivity.ActivityContacts.Count - 1) As Guid

                ' Running index into aContactIDs, which is sized to the contact count so each
                ' activity contact key fills one slot in enumeration order.
                Dim lCountValue As Integer = 0

                For Each cActivityContact As ActivityContact In cActivity.ActivityContacts
                    aContactIDs(lCountValue) = cActivityContact.Key
                    lCountValue += 1
                Next

                ' Filled by one of the four GetContactsByID calls below, depending on the display
                ' type and on which sort fields can be resolved.
                Dim cContactList As Act.Framework.Contacts.ContactList = Nothing

                ' When contacts and users are to be grouped, sort by the user flag first.
                If sContactsDisplayType.ToUpper = "Contacts First Then Users".ToString.ToUpper Or _
                    sContactsDisplayType.ToUpper = "Users First Then Contacts".ToString.ToUpper Then

                    ' The two grouping display types sort first on the ISUSER field; comparisons
                    ' upper-case both sides, so the setting text matches regardless of case.
                    Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                      Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)

                    Dim sortDirection As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending
                    ' The two grouping types differ only in the direction of this ISUSER sort:
                    ' ascending for contacts first, descending for users first.
                    If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
                        sortDirection = ComponentModel.ListSortDirection.Ascending
                    Else
                        sortDirection = ComponentModel.ListSortDirection.Descending
                    End If

                    Dim sortCriteria As SortCriteria() = New SortCriteria() _
                     {New SortCriteria(cContactFieldDescriptor, sortDirection)}

                    Dim cOrderContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                      Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                    ' If no descriptor is found for order field setting, default it to last name.
                    If cOrderContactFieldDescriptor Is Nothing Then
                        cOrderContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
                    End If
                    If (cOrderContactFieldDescriptor IsNot Nothing) Then
                        ' A resolved order field becomes a second sort key, so names are ordered
                        ' by that field within each ISUSER group, for example by last name among
                        ' contacts and then among users.
                        Array.Resize(sortCriteria, 2)
                        sortCriteria(1) = New SortCriteria(cOrderContactFieldDescriptor, ComponentModel.ListSortDirection.Ascending)
                        cContactList = HostFramework.Contacts.GetContactsByID(sortCriteria, aContactIDs)
                    Else
                        ' When neither the requested order field nor LASTNAME resolves, only the
                        ' single ISUSER criterion is used.
                        cContactList = HostFramework.Contacts.GetContactsByID(sortCriteria, aContactIDs)
                    End If
                Else

                    ' Non-grouping display types sort on the order field alone, again falling back
                    ' to LASTNAME when the requested field is not found.
                    Dim cOrderContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                      Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                    ' If no descriptor is found for order field setting, default it to last name.
                    If cOrderContactFieldDescriptor Is Nothing Then
                        cOrderContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
                    End If

                    If (cOrderContactFieldDescriptor IsNot Nothing) Then
                        Dim sortCriteria As SortCriteria() = New SortCriteria() _
                          {New SortCriteria(cOrderContactFieldDescriptor, ComponentModel.ListSortDirection.Ascending)}

                        cContactList = HostFramework.Contacts.GetContactsByID(sortCriteria, aContactIDs)
                    Else
                        ' With no resolvable field, Nothing is passed as the sort criteria, so the
                        ' order is whatever GetContactsByID returns.
                        cContactList = HostFramework.Contacts.GetContactsByID(Nothing, aContactIDs)
                    End If
                End If

                ' Add Contact Names to string
                For Each cContact As Contact In cContactList

                    Dim sContactDisplayName As String = String.Empty

                    ' An empty display type is treated like the default type: every contact's full
                    ' name is used.
                    If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper Or _
                        sContactsDisplayType = String.Empty Then

                        sContactDisplayName = cContact.FullName
                    Else
                        Select Case sContactsDisplayType.ToString.ToUpper

                            Case "Contacts First Then Users".ToString.ToUpper
                                sContactDisplayName = cContact.FullName

                            ' The "Contacts Only " and "Users Only " labels include a trailing
                            ' space, so only a setting value with that space selects them; any
                            ' other text reaches Case Else, which keeps every name.
                            Case "Contacts Only ".ToString.ToUpper
                                ' Under the filtering types a contact of the other type leaves the
                                ' name empty, and the join below drops it.
                                If cContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                    sContactDisplayName = cContact.FullName
                                End If

                            Case "Users First Then Contacts".ToString.ToUpper
                                sContactDisplayName = cContact.FullName

                            Case "Users Only ".ToString.ToUpper
                                If cContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                    sContactDisplayName = cContact.FullName
                                End If
                            Case Else
                                sContactDisplayName = cContact.FullName
                        End Select
                    End If

                    ' The first non-empty name starts the string and later non-empty names are
                    ' appended with " ; ". Example under Contacts Only with contact Ann Lee, user
                    ' Bob Day and contact Cy Fox: "Ann Lee ; Cy Fox".
                    If sActivityContacts = String.Empty Then
                        sActivityContacts = sContactDisplayName
                    Else
                        If sContactDisplayName <> String.Empty Then
                            sActivityContacts &= " ; " & sContactDisplayName
                        End If
                    End If
                Next
                ' Inside this branch the count is never 1, so the divider is always appended at
                ' the end; the example above with divider "," becomes "Ann Lee ; Cy Fox,".
                If cActivity.ActivityContacts.Count <> 1 Then
                    sActivityContacts &= sDividerCharacter
                End If
                Return sActivityContacts
            Else
                Return cActivity.ScheduledWith
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetMultipleContactNames")
        End Try
        Return Nothing
    End Function

#End Region ' Multiple Contacts

#Region " Activities to Datatables "

    ''' <summary>
    '''     Takes an activity and applies its details to the given datarow.
    ''' </summary>
    ''' <param name="HostFramework">The ACT Framework object.</param>
    ''' <param name="cDataRow">The data row to be populated.</param>
    ''' <param name="cActivity">The activity to copy details from.</param>
    ''' <param name="HourFormat">Setting for 24h time format.</param>
    ''' <returns>Returns True if data row is populated.</returns>
    Friend Shared Function PopulateDataRowFromActivity(ByVal HostFramework As ActFramework, ByRef cDataRow As DataRow, _
        ByVal cActivity As Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, _
        ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer) As Boolean
        ' Every failure ends in the outer Catch, which rethrows with the same message. EndEdit is
        ' reached only on success, so when an exception propagates the row is still in edit mode;
        ' a normal return is always True.
        Try
            ' Start data row edit.
            cDataRow.BeginEdit()

            ' Insert the ACT Activity Object into the datarow.
            If cDataRow.Table.Columns("ACTActivity") IsNot Nothing Then
                ' ACTActivity is the only optional column; every other name must exist in the
                ' table, or the indexer throws and the surrounding section wraps the exception.
                cDataRow("ACTActivity") = cActivity
            End If

            ' Combined contact names for the row. If GetMultipleContactNames failed, it has logged
            ' the error and this value is Nothing.
            cDataRow("ACTIVITY ScheduledWith") = GetMultipleContactNames(HostFramework, cActivity, sDividerCharacter, _
              sContactsDisplayType, sContactsDisplayOrder)

#Region " Activity values - LEFT"

            ' Each Try in this region rethrows with a label naming the first and last column it
            ' sets, so the outer exception's inner chain identifies the failing section.
            Try

                cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
                cDataRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
                cDataRow("ACTIVITY AccessorName") = cActivity.AccessorName
                cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
                cDataRow("ACTIVITY ActivityId") = cActivity.ActivityId
                cDataRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
                cDataRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
                cDataRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
                ' The banner colour is stored as its ARGB integer rather than as a Color.
                cDataRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
                ' Always False here; PopulateActivityRowSchedule sets it True only on the extra
                ' banner row it creates.
                cDataRow("ACTIVITY IsBanner") = False
                cDataRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
                cDataRow("ACTIVITY CreateDate") = cActivity.CreateDate

            Catch ex As Exception
                Throw New Exception("ACTIVITY AccessorActivityId-CreateDate", ex)
            End Try

            Try

                cDataRow("ACTIVITY ContactCount") = cActivity.ContactCount
                cDataRow("ACTIVITY Duration") = cActivity.Duration
                ' DurationValue is in ticks, as the AddTicks calls below use it. Dividing by
                ' 10,000,000 ticks per second and then by 60 gives minutes: 18,000,000,000 ticks
                ' is 1,800 s, which is 30.0.
                cDataRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000.0# / 60.0#

                cDataRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
                cDataRow("ACTIVITY EditDate") = cActivity.EditDate
                cDataRow("ACTIVITY EventName") = cActivity.EventName
                cDataRow("ACTIVITY ExternalId") = cActivity.ExternalId
                cDataRow("ACTIVITY HasAttachment") = cActivity.HasAttachment
                cDataRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
                cDataRow("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
                cDataRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
                cDataRow("ACTIVITY IsCleared") = cActivity.IsCleared
                cDataRow("ACTIVITY IsEvent") = cActivity.IsEvent
                cDataRow("ACTIVITY IsFirstOccurrence") = cActivity.IsFirstOccurrence
                cDataRow("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
                cDataRow("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
                cDataRow("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
                cDataRow("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
                cDataRow("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance

                cDataRow("ACTIVITY IsPrivate") = cActivity.IsPrivate
                cDataRow("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless
                cDataRow("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent
                cDataRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes

            Catch ex As Exception
                Throw New Exception("ACTIVITY ContactCount-LeadMinutes", ex)
            End Try

            Try
                cDataRow("ACTIVITY IsTimeless") = cActivity.IsTimeless

                ' Timeless rows also copy the occurrence times into StartTime/EndTime so they show
                ' on the calendar, and they skip the ListDisplay columns. Timed rows fill the
                ' ListDisplay columns instead.
                If cActivity.IsTimeless Then
                    cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime

                    ' With the shared flag set, the end is start plus duration minus one hour. A
                    ' timeless activity at midnight lasting one day ends at 23:00 the same day
                    ' instead of the next midnight.
                    If g_IncludeGroupTimelessOccurrenceToday = True Then
                        cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
                    Else
                        cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                    End If

                    cDataRow("ACTIVITY StartTime") = cActivity.OccurTime ' Make time appear on calendar
                    cDataRow("ACTIVITY EndTime") = cActivity.OccurEndTime ' Make time appear on calendar

                    If g_IncludeGroupTimelessOccurrenceToday = True Then
                        cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
                    Else
                        cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                    End If

                    ' Both time strings are built from StartTime and EndTime, not the occurrence
                    ' times, and read "start - end" with the Duration text added in square
                    ' brackets for the longer one.
                    cDataRow("ACTIVITY TimeAndDurationString") = _
                      DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) _
                      & " - " & _
                      DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) _
                      & " [" & _
                      cActivity.Duration & _
                      "]"

                    ' Time stamp of occurtime sometime is different than starttime
                    'if time hasn't mention we were pulling the occurert time which is different in somecases

                    cDataRow("ACTIVITY TimeString") = _
                      DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) _
                      & " - " & _
                      DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
                Else
                    cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime
                    cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                    cDataRow("ACTIVITY ListDisplayOccurTime") = _
                      DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
                    cDataRow("ACTIVITY ListDisplayOccurEndTime") = _
                      DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)

                    cDataRow("ACTIVITY TimeAndDurationString") = _
                      DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) _
                      & " - " & _
                      DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) _
                      & " [" & _
                      cActivity.Duration & _
                      "]"

                    ' Time stamp of occurtime sometime is different than starttime
                    'if time hasn't mention we were pulling the occurert time which is different in somecases

                    cDataRow("ACTIVITY TimeString") = _
                      DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) _
                      & " - " & _
                      DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
                End If
            Catch ex As Exception
                Throw New Exception("ACTIVITY Timeless-TimeString", ex)
            End Try

            Try
                cDataRow("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
                cDataRow("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
                cDataRow("ACTIVITY OriginalTime") = cActivity.OriginalTime
                cDataRow("ACTIVITY Priority") = cActivity.Priority.ToString
                cDataRow("ACTIVITY PriorityId") = cActivity.PriorityId
                cDataRow("ACTIVITY PriorityName") = cActivity.PriorityName
                cDataRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId
                cDataRow("ACTIVITY RecurDay") = cActivity.RecurDay
                cDataRow("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString
                cDataRow("ACTIVITY RecurEndDate") = cActivity.RecurEndDate

                cDataRow("ACTIVITY RecurFreq") = cActivity.RecurFreq
                ' Any nonzero RecurFreq forces IsRecurringEvent to True, overriding the value
                ' copied from the activity earlier; zero leaves that copied value alone.
                If cActivity.RecurFreq <> 0 Then
                    cDataRow("ACTIVITY IsRecurringEvent") = True
                End If
                cDataRow("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
                cDataRow("ACTIVITY RecurMonth") = cActivity.RecurMonth
                cDataRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
                cDataRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

                ' Get Resource names from the activity resources, or the
                ' unassigned text if there are none.
                Dim sResourceName As String = UnAssignedResourceText
                ' Resources are read from the database on each call. The first name replaces the
                ' placeholder and later names follow after a comma with no space, for example
                ' "Room A,Projector". No resources leaves UnAssignedResourceText.
                For Each cActivityResource As ActivityResource In cActivity.GetActivityResourcesFromDB
                    If sResourceName = UnAssignedResourceText Then
                        sResourceName = cActivityResource.Name
                    Else
                        sResourceName &= "," & cActivityResource.Name
                    End If
                Next

                cDataRow("ACTIVITY Resources") = sResourceName
                cDataRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
                cDataRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
                cDataRow("ACTIVITY SourceId") = cActivity.SourceId.ToString
                Dim gCalendar As Calendar = New GregorianCalendar()
                ' The FirstDay rule with Monday as the week start makes week 1 the week holding
                ' January 1, with a new week each Monday. If January 1 is a Wednesday, Monday
                ' January 6 is week 2. Both week and month use OccurTime.
                cDataRow("ACTIVITY StartTimeWeek") = gCalendar.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                cDataRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
                cDataRow("ACTIVITY Type") = cActivity.Type.ToString
                cDataRow("ACTIVITY TypeId") = cActivity.TypeId
                cDataRow("ACTIVITY TypeImage") = cActivity.TypeImage.ToString
                cDataRow("ACTIVITY TypeName") = cActivity.TypeName
                cDataRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
            Catch ex As Exception
                Throw New Exception("ACTIVITY MasterActivityId-UseAllDayBanner", ex)
            End Try

#End Region ' Activity values - LEFT

#Region " Activity Values - RIGHT "

            ' Private details are shown unless the check below clears this flag.
            Dim lDisplayPrivateFields As Boolean = True

            Try
                Try
                    ' Hidden only for a private activity whose organizer is not the logged-in
                    ' user. If reading these properties throws, the flag stays True and the fields
                    ' are shown.
                    If cActivity.IsPrivate AndAlso cActivity.IsLoggedUserOrganizer = False Then
                        lDisplayPrivateFields = False
                    End If
                Catch ex As Exception
                    ' Ignore
                End Try

                ' When the fields are hidden, these columns are not written at all, so they keep
                ' whatever the row already held.
                If lDisplayPrivateFields Then

                    ' Each inner group swallows its own failure, so columns set before the failing
                    ' line keep their new values and the rest of that group is skipped, while
                    ' later groups still run.
                    Try

                        cDataRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
                        cDataRow("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
                        cDataRow("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
                    Catch ex As Exception
                        ' Ignore
                    End Try

                    Try
                        cDataRow("ACTIVITY Regarding") = cActivity.Regarding
                        cDataRow("ACTIVITY Location") = cActivity.Location
                        cDataRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
                        cDataRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
                        cDataRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
                        cDataRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
                    Catch ex As Exception
                        ' Ignore
                    End Try

                    Try
                        ' The RTF details are converted to plain text through the supplied
                        ' RichTextBox. DetailsIcon is True exactly when the converted text is
                        ' non-empty.
                        cDataRow("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)

                        If cDataRow("ACTIVITY Details") = String.Empty Then
                            cDataRow("ACTIVITY DetailsIcon") = False
                        Else
                            cDataRow("ACTIVITY DetailsIcon") = True
                        End If

                    Catch ex As Exception
                        ' Ignore
                    End Try
                End If

            Catch ex As Exception
                Throw New Exception("ACTIVITY lDisplayPrivateFields", ex)
            End Try
            cDataRow.EndEdit()
            Return True

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

#End Region ' Activity Values - RIGHT

    End Function

    ''' <summary>
    '''     Populate the given data row with details from the given activity.
    ''' </summary>
    ''' <param name="cRowSchedule">The data row to be populated.</param>
    ''' <param name="cActivity">The activity to copy details from.</param>
    ''' <param name="lShowActColorRules">Determines if we should show Act coloring for banners.</param>
    ''' <param name="mGridex">The gridex object that contains this list.</param>
    Public Shared Sub PopulateActivityRowSchedule(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
      ByRef cRowSchedule As DataRow, ByVal cActivity As Activity, ByVal lShowActColorRules As Boolean, _
      ByRef mGridex As GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, _
      ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, _
      ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer)

        ' Set datarow values from activity.
        Try
            ' A failure while copying activity values is logged and swallowed, so the method goes
            ' on to the contact fields and the banner step with a partly filled row.
            PopulateDataRowFromActivity(HostFramework, cRowSchedule, cActivity, sDividerCharacter, _
             sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
        Catch ex As Exception
            LogError.Write(ex, "PopulateActivityRowSchedule:PopulateDataRowFromActivity")
        End Try

        ' Pulls all activity contact details and injects into the row. mustn't be triggered 
        ' if AddRowForCustomFieldValue custom value is injecting values as well
        Try
            If lPullContactFields Then
                ' Unlike the step above, a contact-field failure is wrapped and rethrown, which
                ' ends the call before the banner step.
                PopulateDataRowFromActivityContacts(HostApplication, HostFramework, cRowSchedule, cActivity, mGridex, sDataMembers)
            End If
        Catch ex As Exception
            Throw New Exception("PopulateDataRowFromActivityContacts", ex)
        End Try

        ' If the activity uses an All Day banner and lasts less than a day,
        ' add a banner row for it.
        Try
            ' A banner row is added only for a timed activity using an All Day banner whose span
            ' is under one whole day. TimeSpan.Days truncates: 09:00 to 17:00 gives 0 and adds a
            ' banner, while 25 hours gives 1 and adds none. And evaluates all three operands.
            If cActivity.UseAllDayBanner And cActivity.IsTimeless = False And (cActivity.OccurEndTime - cActivity.OccurTime).Days < 1 Then

                ' NewRow gives the banner row the same columns as the main row. It is filled by
                ' the same two calls with the same settings, so both rows carry identical activity
                ' values until the flags below.
                Dim row As DataRow = cRowSchedule.Table.NewRow

                PopulateDataRowFromActivity(HostFramework, row, cActivity, sDividerCharacter, _
                  sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)

                If lPullContactFields Then
                    PopulateDataRowFromActivityContacts(HostApplication, HostFramework, row, cActivity, mGridex, sDataMembers)
                End If

                ' Set time.
                row("ACTIVITY IsTimeless") = True
                ' These two flags are the only difference from the main row, marking it as the
                ' all-day banner copy of the timed activity.
                row("ACTIVITY IsBanner") = True

                ' Only the banner row is added to the table here; the main row cRowSchedule is not
                ' added by this method.
                cRowSchedule.Table.Rows.Add(row)
            End If
        Catch ex As Exception
            Throw New Exception("cActivity.UseAllDayBanner", ex)
        End Try

    End Sub

#End Region ' Activities to Datatables

#End Region ' Private Methods

#End Region ' Methods

End Class
