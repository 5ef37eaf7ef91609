' Turns one named property of an ACT activity into display text for the caller. The single shared
' function upper-cases the requested name and matches it to one activity property, accepting
' either a dotted or a spaced form of the name. It then formats the value: contact lists are
' joined, RTF details become plain text, and times go through DateString.GetFormattedTime with the
' caller's hour format. An unknown name or an empty result yields the caller's fallback string,
' and any exception raised inside is rethrown as ACTObjectIsNull.
Option Explicit On 

Partial Public Class Activities

#Region " Variables "

#End Region

#Region " Methods "

#Region " Get Value From Any Property Name "
    ''' <summary>
    ''' Returns the formatted text for PropertyName, or sEmptyReturnStringValue when nothing usable
    ''' results. HourFormat is used only by the time-based cases, which pass it to
    ''' DateString.GetFormattedTime.
    ''' </summary>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal sEmptyReturnStringValue As String, ByVal HourFormat As Integer) As String

        Try

            Dim sOut As String = String.Empty

            ' The exception thrown here is caught by the Catch at the end of the method and
            ' replaced, so callers receive the generic "ACT object is null." message rather than
            ' this one.
            If CurrentActivity Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTObjectIsNull("ACT activity object is null.")
            End If

            ' Both the input and every case label are upper-cased, so matching ignores case:
            ' "activity.details" and "ACTIVITY DETAILS" both hit the Details case. A Nothing
            ' PropertyName fails here, and the Catch turns that into ACTObjectIsNull too.
            Select Case PropertyName.ToUpper

                Case Is = "Activity.AccessorName".ToUpper, "Activity AccessorName".ToUpper
                    sOut = CurrentActivity.AccessorName.ToString

                Case Is = "Activity.ActivityContacts".ToUpper, "Activity ActivityContacts".ToUpper
                    ' The empty accumulator marks the first contact, so names join with ", ". For
                    ' contacts Ann and Bob this gives "Ann, Bob", and with no contacts the result
                    ' stays empty and later becomes the fallback.
                    Dim sTemp As String = String.Empty
                    For Each a As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                        If sTemp = String.Empty Then
                            sTemp = a.DisplayName
                        Else
                            sTemp = sTemp & ", " & a.DisplayName
                        End If
                    Next
                    sOut = sTemp

                Case Is = "Activity.AlarmDue".ToUpper, "Activity AlarmDue".ToUpper
                    sOut = CurrentActivity.AlarmDue.ToString

                Case Is = "Activity.AssociatedWith".ToUpper, "Activity AssociatedWith".ToUpper
                    sOut = CurrentActivity.AssociatedWith.ToString

                Case Is = "Activity.ContactCount".ToUpper, "Activity ContactCount".ToUpper
                    sOut = CurrentActivity.ContactCount.ToString

                Case Is = "Activity.Details".ToUpper, "Activity Details".ToUpper
                    ' "{\rtf" is five characters, so only details at least that long can carry the
                    ' RTF header; shorter text is returned unchanged.
                    If CurrentActivity.Details.Length >= 5 Then
                        If CurrentActivity.Details.StartsWith("{\rtf") Then
                            ' A temporary RichTextBox parses the RTF and its Text property gives
                            ' the plain text without markup; the Using block disposes the control
                            ' afterwards.
                            Using tempRichTextBox As New System.Windows.Forms.RichTextBox
                                tempRichTextBox.Rtf = CurrentActivity.Details
                                sOut = tempRichTextBox.Text
                            End Using
                        Else
                            sOut = CurrentActivity.Details.ToString
                        End If
                    Else
                        sOut = CurrentActivity.Details.ToString
                    End If

                Case Is = "Activity.EventName".ToUpper, "Activity EventName".ToUpper
                    sOut = CurrentActivity.EventName.ToString

                Case Is = "Activity.InvitationStatus".ToUpper, "Activity InvitationStatus".ToUpper
                    sOut = CurrentActivity.InvitationStatus.ToString

                Case Is = "Activity.Location".ToUpper, "Activity Location".ToUpper
                    sOut = CurrentActivity.Location.ToString

                Case Is = "Activity.Organizer".ToUpper, "Activity Organizer".ToUpper
                    sOut = CurrentActivity.Organizer.ToString

                Case Is = "Activity.PriorityId".ToUpper, "Activity PriorityId".ToUpper
                    sOut = CurrentActivity.PriorityId.ToString

                Case Is = "Activity.PriorityName".ToUpper, "Activity PriorityName".ToUpper
                    sOut = CurrentActivity.PriorityName.ToString

                Case Is = "Activity.RecurCount".ToUpper, "Activity RecurCount".ToUpper
                    sOut = CurrentActivity.RecurCount.ToString

                Case Is = "Activity.RecurEndDate".ToUpper, "Activity RecurEndDate".ToUpper
                    sOut = CurrentActivity.RecurEndDate.ToShortDateString

                Case Is = "Activity.Regarding".ToUpper, "Activity Regarding".ToUpper
                    sOut = CurrentActivity.Regarding.ToString

                Case Is = "Activity.Resources".ToUpper, "Activity Resources".ToUpper
                    ' The accumulator starts as UnAssignedResourceText, so an activity with no
                    ' resources returns that text instead of an empty string. The first resource
                    ' name replaces it, and later names are appended with "," and no space, unlike
                    ' the contact lists.
                    Dim sTemp As String = UnAssignedResourceText
                    For Each a As Act.Framework.ActivityResources.ActivityResource In CurrentActivity.GetActivityResourcesFromDB
                        If sTemp = UnAssignedResourceText Then
                            sTemp = a.Name
                        Else
                            sTemp = sTemp & "," & a.Name
                        End If
                    Next
                    sOut = sTemp

                Case Is = "Activity.ScheduledBy".ToUpper, "Activity ScheduledBy".ToUpper
                    sOut = CurrentActivity.ScheduledBy.ToString

                Case Is = "Activity.ScheduledFor".ToUpper, "Activity ScheduledFor".ToUpper
                    sOut = CurrentActivity.ScheduledFor.ToString

                Case Is = "Activity.ScheduledWith".ToUpper, "Activity ScheduledWith".ToUpper
                    ' Produces the same text as the ActivityContacts case above: contact display
                    ' names joined with ", ".
                    Dim sTemp As String = String.Empty
                    For Each a As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                        If sTemp = String.Empty Then
                            sTemp = a.DisplayName
                        Else
                            sTemp = sTemp & ", " & a.DisplayName
                        End If
                    Next
                    sOut = sTemp

                Case Is = "Activity.ScheduledWithCompany".ToUpper, "Activity ScheduledWithCompany".ToUpper
                    ' A contact with an empty company name adds an empty segment after the first
                    ' entry, so companies Acme, "", Beta give "Acme, , Beta". An empty first
                    ' company leaves the accumulator empty, so the next name starts the list.
                    Dim sTemp As String = String.Empty
                    For Each a As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                        If sTemp = String.Empty Then
                            sTemp = a.CompanyName
                        Else
                            sTemp = sTemp & ", " & a.CompanyName
                        End If
                    Next
                    sOut = sTemp

                Case Is = "Activity.ScheduledWithEmail".ToUpper, "Activity ScheduledWithEmail".ToUpper
                    Dim sTemp As String = String.Empty
                    For Each a As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                        If sTemp = String.Empty Then
                            sTemp = a.EmailAddress
                        Else
                            sTemp = sTemp & ", " & a.EmailAddress
                        End If
                    Next
                    sOut = sTemp

                Case Is = "Activity.ScheduledWithPhone".ToUpper, "Activity ScheduledWithPhone".ToUpper
                    sOut = CurrentActivity.ScheduledWithPhone.ToString

                Case Is = "Activity.ScheduledWithPhoneExt".ToUpper, "Activity ScheduledWithPhoneExt".ToUpper
                    sOut = CurrentActivity.ScheduledWithPhoneExt.ToString

                ' ToShortDateString keeps only the date part in the current culture's short format
                ' and drops the time.
                Case Is = "Activity.CreateDate".ToUpper, "Activity CreateDate".ToUpper
                    sOut = CurrentActivity.CreateDate.ToShortDateString

                Case Is = "Activity.EditDate".ToUpper, "Activity EditDate".ToUpper
                    sOut = CurrentActivity.EditDate.ToShortDateString

                Case Is = "Activity.OccurEndTime".ToUpper, "Activity OccurEndTime".ToUpper
                    sOut = CurrentActivity.OccurEndTime.ToShortDateString

                ' This long-date variant and the other long or date-time variants below accept
                ' only the dotted name form, not the spaced one.
                Case Is = "Activity.OccurEndTimeLong".ToUpper
                    sOut = CurrentActivity.OccurEndTime.ToLongDateString

                Case Is = "Activity.OccurTime".ToUpper, "Activity OccurTime".ToUpper
                    sOut = CurrentActivity.OccurTime.ToShortDateString

                Case Is = "Activity.OccurTimeLong".ToUpper
                    sOut = CurrentActivity.OccurTime.ToLongDateString

                Case Is = "Activity.OccurDateTime".ToUpper
                    ' Plain ToString keeps both the date and the time of the occurrence.
                    sOut = CurrentActivity.OccurTime.ToString

                Case Is = "Activity.OccurDateTimeEndTime".ToUpper
                    sOut = CurrentActivity.OccurEndTime.ToString

                Case Is = "Activity.OccurDateTimeLong".ToUpper
                    ' Joins the long date of OccurTime with the formatted ListDisplayOccurTime,
                    ' giving text shaped like "<long date> at <time>".
                    sOut = CurrentActivity.OccurTime.ToLongDateString & " at " & Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)

                Case Is = "Activity.OccurDateTimeEndTimeLong".ToUpper
                    sOut = CurrentActivity.OccurEndTime.ToLongDateString & " until " & Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)

                Case Is = "Activity.OccurDateEndTime".ToUpper
                    ' Returns the same text as the OccurDateTimeEndTime case.
                    sOut = CurrentActivity.OccurEndTime.ToString

                Case Is = "Activity.StartTime".ToUpper, "Activity StartTime".ToUpper
                    ' The start time is first reduced to the culture's short time string, then
                    ' reformatted according to HourFormat.
                    sOut = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat)

                Case Is = "Activity.TimeAndDurationString".ToUpper, "Activity TimeAndDurationString".ToUpper
                    ' Builds "<start> - <end> [<duration>]", with both times formatted the same
                    ' way as StartTime and Duration appended as its string form.
                    sOut = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) & " [" & CurrentActivity.Duration & "]"

                Case Is = "Activity.TimeString".ToUpper, "Activity TimeString".ToUpper
                    sOut = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)

                Case Is = "Activity.Duration".ToUpper, "Activity Duration".ToUpper
                    sOut = CurrentActivity.Duration.ToString

                Case Is = "Activity.DurationValue".ToUpper, "Activity DurationValue".ToUpper
                    sOut = CurrentActivity.DurationValue.ToString

                Case Is = "Activity.ListDisplayOccurEndTime".ToUpper, "Activity ListDisplayOccurEndTime".ToUpper
                    ' Timeless activities return the literal "Timeless" rather than a formatted
                    ' time; the ListDisplayOccurTime case below does the same.
                    If CurrentActivity.IsTimeless Then
                        sOut = "Timeless"
                    Else
                        sOut = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
                    End If

                Case Is = "Activity.ListDisplayOccurTime".ToUpper, "Activity ListDisplayOccurTime".ToUpper
                    If CurrentActivity.IsTimeless Then
                        sOut = "Timeless"
                    Else
                        sOut = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
                    End If

                Case Is = "Activity.TypeName".ToUpper, "Activity TypeName".ToUpper
                    sOut = CurrentActivity.TypeName.ToString

                Case Else
                    ' An unrecognised property name returns the caller's fallback text directly.
                    sOut = sEmptyReturnStringValue

            End Select

            ' Also catches cases that matched but produced empty text, for example no contacts or
            ' an empty Location, so callers never receive an empty string.
            If sOut = String.Empty Then sOut = sEmptyReturnStringValue

            Return sOut

        Catch ex As System.Exception
            ' Every failure is wrapped in the same exception type with a fixed message. That
            ' covers the null-activity check, a null PropertyName, property access and RTF
            ' parsing, and the original exception is not passed along.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTObjectIsNull("ACT object is null.")
        End Try

    End Function
#End Region

#End Region

End Class
