' These helpers connect calendar activities to the contacts they were scheduled with, and turn an
' activity's fields into display strings. GotoActivityContact takes an activity, either by Guid or
' as given, and reads its contacts from the database. It then either shows the single contact or
' hands the whole collection on, and returns the result as a contact list. IsEventDate inspects
' the Type column of a grid row, and UpdateActivityOccurDate moves an activity to a new day while
' keeping its time of day and duration. GetValue maps a property name to a formatted string and
' falls back to a caller-supplied value for unknown names and empty results.
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.ActivityResources
Imports System.Windows.forms
Imports Janus.Windows.GridEX
Imports Act.Shared
Imports System.Web

Partial Public Class Activities

#Region "Contact from Calendar"

    ''' <summary>
    ''' Open ACT! contact record
    ''' </summary>
    ''' <param name="HostApplication"></param>
    ''' <param name="HostFramework"></param>
    ''' <param name="ActivityGuid"></param>
    ''' <returns>Contact</returns>
    ''' <remarks>20071024 - Goto contact from calendar item</remarks>
    Public Shared Function GotoActivityContact(ByRef HostApplication As Act.UI.ActApplication, _
                                               ByVal HostFramework As Act.Framework.ActFramework, _
                                               ByVal ActivityGuid As Guid) As Act.Framework.Contacts.ContactList
        Try

            Dim cActivities As Act.Framework.Activities.ActivityList
            ' Looks the activity up by its Guid. The third argument is the integer 1 converted to
            ' FirstInstanceRestriction and passed unchanged to GetActivityListByGuid.
            cActivities = GetActivityListByGuid(HostFramework, ActivityGuid, CType(1, Act.Framework.Activities.FirstInstanceRestriction))

            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing

            ' An unknown Guid gives an empty list, and the method then returns Nothing instead of
            ' a list, so callers must check for Nothing before using the result.
            If cActivities.Count = 0 Then
                Return Nothing
            End If

            Dim ActivityContacts As Act.Framework.Activities.ActivityContactCollection


            ' Only the first activity in the returned list is used, and its contacts come from
            ' GetActivityContactsFromDB.
            ActivityContacts = cActivities(0).GetActivityContactsFromDB

            ' Exactly one contact takes this branch. The contact is fetched by its key, shown
            ' through ACTAPPFunctions.ShowContact, then wrapped in a one-item ContactList so that
            ' both branches return the same type.
            If ActivityContacts.Count = 1 Then
                Dim cContact As Contact
                cContact = GetCurrentContact(HostApplication, HostFramework, ActivityContacts.Item(0).Key.ToString, True)
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                cContactList = HostFramework.Contacts.GetContactAsContactList(cContact)
            Else
                ' With zero or several contacts, the whole collection goes to GetCurrentContacts,
                ' and its list is what the caller receives. ShowContact is not called on this
                ' path.
                cContactList = GetCurrentContacts(HostApplication, HostFramework, ActivityContacts, True)
            End If

            Return cContactList

        Catch ex As Exception
            ' Any error is passed on to the caller, so it is not mistaken for an activity
            ' that was not found.
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Open ACT! contact record
    ''' </summary>
    ''' <param name="HostApplication"></param>
    ''' <param name="HostFramework"></param>
    ''' <param name="Activity"></param>
    ''' <returns>Contact</returns>
    ''' <remarks></remarks>
    Public Shared Function GotoActivityContact(ByRef HostApplication As Act.UI.ActApplication, _
                                                ByVal HostFramework As Act.Framework.ActFramework, _
                                                ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Try

            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing

            ' A missing activity returns Nothing, matching the Guid overload's result when no
            ' activity is found.
            If Activity Is Nothing Then
                Return Nothing
            End If

            Dim ActivityContacts As Act.Framework.Activities.ActivityContactCollection
            ActivityContacts = Activity.GetActivityContactsFromDB

            ' Uses the same branching as the Guid overload: one contact is shown and wrapped as a
            ' list, and any other count goes to GetCurrentContacts.
            If ActivityContacts.Count = 1 Then
                Dim cContact As Contact
                cContact = GetCurrentContact(HostApplication, HostFramework, ActivityContacts.Item(0).Key.ToString, True)
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                cContactList = HostFramework.Contacts.GetContactAsContactList(cContact)
            Else
                cContactList = GetCurrentContacts(HostApplication, HostFramework, ActivityContacts, True)
            End If

            Return cContactList

        Catch ex As Exception
            ' Any error is passed on to the caller, as in the Guid overload.
            Throw
        End Try


    End Function


#End Region

#Region "Event Activities"
    ''' <summary>
    ''' Checks whether grid date is activity or event date
    ''' </summary>
    ''' <param name="drv">Calendar grid view</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsEventDate(ByVal drv As DataRowView) As Boolean
        ' The result stays False unless the Type column holds the marker text, so a row whose Type
        ' is Nothing or DBNull counts as an ordinary activity.
        Dim bIsEventDate As Boolean = False
        Try

            ' Both checks are needed because Nothing and DBNull are different values, and the
            ' IndexOf call below cannot be made on either.
            If Not drv("Type") Is Nothing AndAlso Not IsDBNull(drv("Type")) Then
                ' The marker may appear anywhere in the text. For example, "EventDate: X" gives
                ' index 0 and returns True, while "Call" gives -1 and falls through to False.
                If (drv("Type").indexof("EventDate:") <> -1) Then
                    Return True
                End If
            End If

        Catch ex As Exception
            Throw ex

        End Try
        Return bIsEventDate
    End Function

    ''' <summary>
    ''' Checks whether grid date is activity or event date
    ''' </summary>
    ''' <param name="GridSelectedItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsEventDate(ByVal GridSelectedItem As GridEXSelectedItem) As Boolean
        Dim bIsEventDate As Boolean = False
        Try
            ' Reads the Type column from the data row behind the selected grid item and applies
            ' the same marker rule as the DataRowView overload.
            Dim GridRow As GridEXRow = GridSelectedItem.GetRow()

            If Not GridRow.DataRow.item("Type") Is Nothing AndAlso Not IsDBNull(GridRow.DataRow.Item("Type")) Then
                If (GridRow.DataRow.Item("Type").indexof("EventDate:") <> -1) Then
                    Return True
                End If
            End If

        Catch ex As Exception
            Throw ex

        End Try
        Return bIsEventDate

    End Function

    ''' <summary>
    ''' Update activity occurdate
    ''' </summary>
    ''' <param name="cActivity"></param>
    ''' <param name="NewOccurDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateActivityOccurDate(ByVal cActivity As Act.Framework.Activities.Activity, ByVal NewOccurDate As Date) As Boolean
        Try
            ' Takes the year, month and day from NewOccurDate and the hour, minute and second from
            ' the activity's current StartTime. Any time portion of NewOccurDate is ignored, and
            ' milliseconds are dropped.
            Dim newOccurTime As New Date(NewOccurDate.Year, NewOccurDate.Month, NewOccurDate.Day, cActivity.StartTime.Hour, cActivity.StartTime.Minute, cActivity.StartTime.Second)
            ' DurationValue is used as a tick count for AddTicks. For example, 36,000,000,000
            ' ticks is one hour, so a 09:30:00 start becomes 09:30 to 10:30 on the new day.
            Dim Ticks As Long = cActivity.DurationValue
            cActivity.OccurTime = newOccurTime
            cActivity.OccurEndTime = newOccurTime.AddTicks(Ticks)
            ' Keeps the end from preceding the start: if the added ticks are negative, the end
            ' time is set equal to the start time.
            If cActivity.OccurTime > cActivity.OccurEndTime Then
                cActivity.OccurEndTime = cActivity.OccurTime
            End If
            ' Update saves the changed times. True is returned only after it completes, because
            ' any exception is rethrown.
            cActivity.Update()
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function


#End Region

#Region "Activity Division and Institution - 2009.08.20"
    ''' <summary>
    ''' Return the value based on the property name entered.
    ''' </summary>
    ''' <param name="PropertyName">ACT! Activity preference field's property name</param>
    ''' <param name="CurrentActivity">ACT! CurrentActivity</param>
    ''' <returns>sString - The string representation of the value to place into the table.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal sEmptyReturnStringValue As String) As Object
        ' Delegates with an HourFormat of 0, which the time-based cases pass unchanged to
        ' DateString.GetFormattedTime.
        Return GetValue(PropertyName, CurrentActivity, sEmptyReturnStringValue, 0)
    End Function

    ''' <summary>
    ''' Return the value based on the property name entered.
    ''' </summary>
    ''' <param name="PropertyName">ACT! Activity preference field's property name</param>
    ''' <param name="CurrentActivity">ACT! CurrentActivity</param>
    ''' <returns>sString - The string representation of the value to place into the table.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal sEmptyReturnStringValue As String, ByVal HourFormat As Integer) As String
        Try

            Dim sString As String = String.Empty
            ' A null activity raises ACTObjectIsNull here, and the Catch below turns this, like
            ' any other error, into the same exception type.
            If CurrentActivity Is Nothing Then
                Throw New ExceptionCustom.ACTObjectIsNull("ACT activity object is null.")
            End If

            ' Matching ignores case because the input and every Case label are upper-cased. Most
            ' names are accepted with either a dot or a space after ACTIVITY, so "activity
            ' regarding" and "ACTIVITY.Regarding" reach the same branch. The Long, OccurDateTime
            ' and OccurDateEndTime variants accept only the dotted form.
            Select Case PropertyName.ToUpper

                Case "ACTIVITY.AccessorName".ToUpper, "ACTIVITY AccessorName".ToUpper
                    sString = CurrentActivity.AccessorName.ToString
                Case "ACTIVITY.ActivityContacts".ToUpper, "ACTIVITY ActivityContacts".ToUpper
                    Dim sContact As String = String.Empty
                    ' Display names are joined with a comma and a space. An empty name met while
                    ' the text is still empty is replaced by the next name, so names "", "X", "Y"
                    ' give "X, Y".
                    For Each singleActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If sContact = String.Empty Then
                            sContact = singleActivityContact.DisplayName
                        Else
                            sContact = sContact & ", " & singleActivityContact.DisplayName
                        End If
                    Next
                    sString = sContact
                Case "ACTIVITY.AlarmDue".ToUpper, "ACTIVITY AlarmDue".ToUpper
                    sString = CurrentActivity.AlarmDue.ToString
                Case "ACTIVITY.AssociatedWith".ToUpper, "ACTIVITY AssociatedWith".ToUpper
                    sString = CurrentActivity.AssociatedWith.ToString
                Case "ACTIVITY.ContactCount".ToUpper, "ACTIVITY ContactCount".ToUpper
                    sString = CurrentActivity.ContactCount.ToString
                Case "ACTIVITY.Details".ToUpper, "ACTIVITY Details".ToUpper
                    Dim memo As String = CurrentActivity.Details
                    ' The RichTextBox exists only for the RTF.ConvertMEMOtoASC call and is
                    ' disposed by Using once the converted memo has been returned.
                    Using rtfBox As New RichTextBox
                        memo = RTF.ConvertMEMOtoASC(memo, rtfBox)
                    End Using
                    sString = memo
                Case "ACTIVITY.EventName".ToUpper, "ACTIVITY EventName".ToUpper
                    sString = CurrentActivity.EventName.ToString
                Case "ACTIVITY.InvitationStatus".ToUpper, "ACTIVITY InvitationStatus".ToUpper
                    sString = CurrentActivity.InvitationStatus.ToString
                Case "ACTIVITY.Location".ToUpper, "ACTIVITY Location".ToUpper
                    sString = CurrentActivity.Location.ToString
                Case "ACTIVITY.Organizer".ToUpper, "ACTIVITY Organizer".ToUpper
                    sString = CurrentActivity.Organizer.ToString
                Case "ACTIVITY.PriorityId".ToUpper, "ACTIVITY PriorityId".ToUpper
                    sString = CurrentActivity.PriorityId.ToString
                Case "ACTIVITY.PriorityName".ToUpper, "ACTIVITY PriorityName".ToUpper
                    sString = CurrentActivity.PriorityName.ToString
                Case "ACTIVITY.RecurCount".ToUpper, "ACTIVITY RecurCount".ToUpper
                    sString = CurrentActivity.RecurCount.ToString
                Case "ACTIVITY.RecurEndDate".ToUpper, "ACTIVITY RecurEndDate".ToUpper
                    ' Date-only fields use the current culture's short date pattern, so the time
                    ' of day is left out.
                    sString = CurrentActivity.RecurEndDate.ToShortDateString
                Case "ACTIVITY.Regarding".ToUpper, "ACTIVITY Regarding".ToUpper
                    sString = CurrentActivity.Regarding.ToString
                Case "ACTIVITY.Resources".ToUpper, "ACTIVITY Resources".ToUpper
                    ' The text starts as UnAssignedResourceText, so an activity with no resources
                    ' returns that text. The first resource replaces it, and later ones are
                    ' appended after a comma with no space, as in "Room,Projector".
                    Dim sResource As String = UnAssignedResourceText
                    For Each singleRsc As ActivityResource In CurrentActivity.GetActivityResourcesFromDB()
                        If sResource = UnAssignedResourceText Then
                            sResource = singleRsc.Name
                        Else
                            sResource = sResource & "," & singleRsc.Name
                        End If
                    Next
                    sString = sResource

                Case "ACTIVITY.ScheduledBy".ToUpper, "ACTIVITY ScheduledBy".ToUpper
                    sString = CurrentActivity.ScheduledBy.ToString
                Case "ACTIVITY.ScheduledFor".ToUpper, "ACTIVITY ScheduledFor".ToUpper
                    sString = CurrentActivity.ScheduledFor.ToString
                Case "ACTIVITY.ScheduledWith".ToUpper, "ACTIVITY ScheduledWith".ToUpper
                    Dim sContact As String = String.Empty
                    ' Follows the same joining rule as ActivityContacts, so these two property
                    ' names give identical output.
                    For Each singleActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If sContact = String.Empty Then
                            sContact = singleActivityContact.DisplayName
                        Else
                            sContact = sContact & ", " & singleActivityContact.DisplayName
                        End If
                    Next
                    sString = sContact
                Case "ACTIVITY.ScheduledWithCompany".ToUpper, "ACTIVITY ScheduledWithCompany".ToUpper
                    Dim sContact As String = String.Empty
                    ' Joins each contact's CompanyName by the same rule, so two contacts at one
                    ' company list that company twice.
                    For Each singleActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If sContact = String.Empty Then
                            sContact = singleActivityContact.CompanyName
                        Else
                            sContact = sContact & ", " & singleActivityContact.CompanyName
                        End If
                    Next
                    sString = sContact
                Case "ACTIVITY.ScheduledWithEmail".ToUpper, "ACTIVITY ScheduledWithEmail".ToUpper
                    Dim sContact As String = String.Empty
                    ' Joins e-mail addresses by the same rule, and a contact with an empty address
                    ' adds only the separator once the text is no longer empty.
                    For Each singleActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If sContact = String.Empty Then
                            sContact = singleActivityContact.EmailAddress
                        Else
                            sContact = sContact & ", " & singleActivityContact.EmailAddress
                        End If
                    Next
                    sString = sContact
                Case "ACTIVITY.ScheduledWithPhone".ToUpper, "ACTIVITY ScheduledWithPhone".ToUpper
                    sString = CurrentActivity.ScheduledWithPhone.ToString
                Case "ACTIVITY.ScheduledWithPhoneExt".ToUpper, "ACTIVITY ScheduledWithPhoneExt".ToUpper
                    sString = CurrentActivity.ScheduledWithPhoneExt.ToString
                Case "ACTIVITY.CreateDate".ToUpper, "ACTIVITY CreateDate".ToUpper
                    sString = CurrentActivity.CreateDate.ToShortDateString
                Case "ACTIVITY.EditDate".ToUpper, "ACTIVITY EditDate".ToUpper
                    sString = CurrentActivity.EditDate.ToShortDateString
                Case "ACTIVITY.OccurEndTime".ToUpper, "ACTIVITY OccurEndTime".ToUpper
                    sString = CurrentActivity.OccurEndTime.ToShortDateString
                ' The Long forms use the culture's long date pattern and, like the short forms,
                ' omit the time of day.
                Case "ACTIVITY.OccurEndTimeLong".ToUpper
                    sString = CurrentActivity.OccurEndTime.ToLongDateString
                Case "ACTIVITY.OccurTime".ToUpper, "ACTIVITY OccurTime".ToUpper
                    sString = CurrentActivity.OccurTime.ToShortDateString
                Case "ACTIVITY.OccurTimeLong".ToUpper
                    sString = CurrentActivity.OccurTime.ToLongDateString

                Case "ACTIVITY.OccurDateTime".ToUpper
                    ' OccurDateTime and OccurDateTimeEndTime return the full date and time through
                    ' the default ToString. OccurDateEndTime, further down, returns the same value
                    ' as OccurDateTimeEndTime.
                    sString = CurrentActivity.OccurTime.ToString

                Case "ACTIVITY.OccurDateTimeEndTime".ToUpper
                    sString = CurrentActivity.OccurEndTime.ToString

                Case "ACTIVITY.OccurDateTimeLong".ToUpper
                    ' Joins the long date of OccurTime to the list display start time, formatted
                    ' for HourFormat, with " at " between them.
                    sString = CurrentActivity.OccurTime.ToLongDateString & " at " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)

                Case "ACTIVITY.OccurDateTimeEndTimeLong".ToUpper
                    ' Builds the same shape as the case above from the end values, joined with "
                    ' until ".
                    sString = CurrentActivity.OccurEndTime.ToLongDateString() & " until " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)

                Case "ACTIVITY.OccurDateEndTime".ToUpper
                    sString = CurrentActivity.OccurEndTime.ToString

                Case "ACTIVITY.StartTime".ToUpper, "ACTIVITY StartTime".ToUpper
                    sString = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat)

                Case "ACTIVITY.TimeAndDurationString".ToUpper, "ACTIVITY TimeAndDurationString".ToUpper
                    ' Builds "start - end [duration]" from the formatted short start and end times
                    ' and the activity's Duration text. TimeString below gives the same output
                    ' without the bracketed part.
                    sString = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) & " [" & CurrentActivity.Duration & "]"

                Case "ACTIVITY.TimeString".ToUpper, "ACTIVITY TimeString".ToUpper
                    sString = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)

                Case "ACTIVITY.Duration".ToUpper, "ACTIVITY Duration".ToUpper
                    sString = CurrentActivity.Duration.ToString
                ' The DurationValueHours name is accepted only in the space form, and it returns
                ' the same DurationValue text as the other two names.
                Case "ACTIVITY.DurationValue".ToUpper, "ACTIVITY DurationValue".ToUpper, "ACTIVITY DurationValueHours".ToUpper
                    sString = CurrentActivity.DurationValue.ToString

                Case "ACTIVITY.ListDisplayOccurEndTime".ToUpper, "ACTIVITY ListDisplayOccurEndTime".ToUpper
                    '20090318 - Added timeless capablity
                    If CurrentActivity.IsTimeless Then
                        ' A timeless activity shows the literal word Timeless instead of a
                        ' formatted end time. The start-time case below does the same.
                        sString = "Timeless"
                    Else
                        sString = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
                    End If
                Case "ACTIVITY.ListDisplayOccurTime".ToUpper, "ACTIVITY ListDisplayOccurTime".ToUpper
                    '20090318 - Added timeless capablity
                    If CurrentActivity.IsTimeless Then
                        sString = "Timeless"
                    Else
                        sString = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
                    End If
                Case "ACTIVITY.TypeName".ToUpper, "ACTIVITY TypeName".ToUpper
                    sString = CurrentActivity.TypeName.ToString
                Case Else
                    ' Unknown property names get the caller's fallback value. The check below also
                    ' replaces any empty result, such as an activity with no contacts, with that
                    ' value.
                    sString = sEmptyReturnStringValue
            End Select

            ' This check applies to every case, so an empty string is returned only when
            ' sEmptyReturnStringValue is itself empty.
            If sString = String.Empty Then
                sString = sEmptyReturnStringValue
            End If
            Return sString

        Catch ex As Exception
            ' Every failure reaches the caller as ACTObjectIsNull with this message, whether the
            ' activity was null, a property value was Nothing, or a conversion failed. The
            ' original exception is not attached.
            Throw New ExceptionCustom.ACTObjectIsNull("ACT object is null.")
        End Try
    End Function

#End Region

End Class
