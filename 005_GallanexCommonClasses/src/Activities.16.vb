' Turns a tag name into display text taken from one activity object, for filling in text that
' refers to activity fields. The single shared method accepts each field either as
' "ACTIVITY.Field" or "ACTIVITY Field", compares case-insensitively, and walks an ElseIf chain
' until a branch matches. Times go through DateString.GetFormattedTime with the caller's
' HourFormat, and the Details text is reduced to plain text through a RichTextBox or the RTF
' helpers. Unknown tags and empty results fall back to the caller's placeholder string, and every
' failure surfaces as ExceptionCustom.ACTObjectIsNull.
Imports Act.Framework
Imports Act.Framework.Images
Imports Act.Framework.Candidate
Imports Act.Framework.Contact
Imports Act.Framework.Opportunity
Imports Act.Framework.Timesheets
Imports Act.Framework.StageList
Imports Act.Framework.Account
Imports Act.Framework.Revision
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Act.Framework.Classes
Imports DevExpress.XtraRichEdit.Export

Partial Public Class Activities

    ''' <summary>
    ''' Returns the text for PropertyName read from CurrentActivity; sEmptyReturnStringValue is
    ''' returned for unknown tags or empty values, and HourFormat is only handed on to
    ''' DateString.GetFormattedTime.
    ''' </summary>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal sEmptyReturnStringValue As String, ByVal HourFormat As Integer) As String
        Dim sReturnValue As String = String.Empty
        Dim PropertyNameUpper As String

        Try

            ' This throw is inside the Try, so the Catch below replaces it with a new
            ' ACTObjectIsNull carrying the generic message instead of this one.
            If CurrentActivity Is Nothing Then
                Throw New ExceptionCustom.ACTObjectIsNull("ACT activity object is null.")
            End If

            ' Both sides of each comparison are upper-cased, so "activity details",
            ' "Activity.Details" and "ACTIVITY DETAILS" all reach the Details branch; a Nothing
            ' PropertyName fails here and is reported through the Catch.
            PropertyNameUpper = PropertyName.ToUpper

            If PropertyNameUpper = "ACTIVITY.AccessorName".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY AccessorName".ToUpper Then
                sReturnValue = CurrentActivity.AccessorName.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.ActivityContacts".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ActivityContacts".ToUpper Then
                ' Contact display names are joined with ", " and no leading separator, e.g.
                ' contacts Ann and Bob give "Ann, Bob"; an empty first name keeps the list empty,
                ' so the next name starts it.
                Dim sNameList As String = String.Empty

                For Each con As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                    If sNameList = String.Empty Then
                        sNameList = con.DisplayName
                    Else
                        sNameList &= ", " & con.DisplayName
                    End If
                Next

                sReturnValue = sNameList
            ElseIf PropertyNameUpper = "ACTIVITY.AlarmDue".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY AlarmDue".ToUpper Then
                sReturnValue = CurrentActivity.AlarmDue.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.AssociatedWith".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY AssociatedWith".ToUpper Then
                sReturnValue = CurrentActivity.AssociatedWith.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.ContactCount".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ContactCount".ToUpper Then
                sReturnValue = CurrentActivity.ContactCount.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.Details".ToUpper OrElse
               PropertyNameUpper = "ACTIVITY Details".ToUpper Then
                ' Text shorter than five characters cannot hold the "{\rtf" prefix, so it is
                ' returned unchanged before any format checks.
                If CurrentActivity.Details.Length < 5 Then
                    sReturnValue = CurrentActivity.Details.ToString()
                ElseIf CurrentActivity.Details.StartsWith("{\rtf") = True Then

                    ' Loading the RTF into a RichTextBox and reading Text strips the formatting;
                    ' the Using block disposes the control once the text has been read.
                    Using rtb As New System.Windows.Forms.RichTextBox()
                        rtb.Rtf = CurrentActivity.Details
                        sReturnValue = rtb.Text
                    End Using

                ElseIf CurrentActivity.Details.StartsWith("<!DOCTYPE html") = True Then
                    ' The checks run in order RTF, full HTML document, then span markup; HTML is
                    ' only detected when the text begins exactly with "<!DOCTYPE html", so
                    ' lower-case doctypes fall through to the later checks.
                    sReturnValue = RTF.ConvertHTMLtoTXT(CurrentActivity.Details)
                ElseIf (CurrentActivity.Details.ToString().Contains("</span>")) Then
                    ' Fragments containing a closing span tag but no doctype are passed to the
                    ' span converter; anything else is returned as stored.
                    sReturnValue = RTF.ConvertSpantoTXT(CurrentActivity.Details)
                Else
                    sReturnValue = CurrentActivity.Details.ToString()
                End If

            ElseIf PropertyNameUpper = "ACTIVITY.EventName".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY EventName".ToUpper Then
                sReturnValue = CurrentActivity.EventName.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.InvitationStatus".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY InvitationStatus".ToUpper Then
                sReturnValue = CurrentActivity.InvitationStatus.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.Location".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY Location".ToUpper Then
                sReturnValue = CurrentActivity.Location.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.Organizer".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY Organizer".ToUpper Then
                sReturnValue = CurrentActivity.Organizer.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.PriorityId".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY PriorityId".ToUpper Then
                sReturnValue = CurrentActivity.PriorityId.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.PriorityName".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY PriorityName".ToUpper Then
                sReturnValue = CurrentActivity.PriorityName.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.RecurCount".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY RecurCount".ToUpper Then
                sReturnValue = CurrentActivity.RecurCount.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.RecurEndDate".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY RecurEndDate".ToUpper Then
                ' ToShortDateString drops the time of day, so only the date part of RecurEndDate
                ' appears.
                sReturnValue = CurrentActivity.RecurEndDate.ToShortDateString
            ElseIf PropertyNameUpper = "ACTIVITY.Regarding".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY Regarding".ToUpper Then
                sReturnValue = CurrentActivity.Regarding.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.Resources".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY Resources".ToUpper Then
                ' The list starts as UnAssignedResourceText, so an activity with no resources
                ' returns that text; the first resource replaces it and later ones are appended
                ' with "," and no space, unlike the contact lists.
                Dim sResourceList As String = UnAssignedResourceText

                For Each oResource As ActivityResources.ActivityResource In CurrentActivity.GetActivityResourcesFromDB
                    If sResourceList = UnAssignedResourceText Then
                        sResourceList = oResource.Name
                    Else
                        sResourceList &= "," & oResource.Name
                    End If
                Next

                sReturnValue = sResourceList
            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledBy".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledBy".ToUpper Then
                sReturnValue = CurrentActivity.ScheduledBy.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledFor".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledFor".ToUpper Then
                sReturnValue = CurrentActivity.ScheduledFor.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledWith".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledWith".ToUpper Then

                ' Builds the same ", "-joined display name list as the ActivityContacts branch, so
                ' both tags give identical text.
                Dim sNameList As String = String.Empty

                For Each con As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                    If sNameList = String.Empty Then
                        sNameList = con.DisplayName
                    Else
                        sNameList &= ", " & con.DisplayName
                    End If
                Next

                sReturnValue = sNameList

            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledWithCompany".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledWithCompany".ToUpper Then

                ' One company name per contact with no removal of repeats, so two contacts at the
                ' same company give "X, X".
                Dim sNameList As String = String.Empty

                For Each con As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                    If sNameList = String.Empty Then
                        sNameList = con.CompanyName
                    Else
                        sNameList &= ", " & con.CompanyName
                    End If
                Next

                sReturnValue = sNameList

            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledWithEmail".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledWithEmail".ToUpper Then

                ' Email addresses are joined the same way; a contact with an empty address at the
                ' front is skipped over by the empty-list check.
                Dim sNameList As String = String.Empty

                For Each con As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                    If sNameList = String.Empty Then
                        sNameList = con.EmailAddress
                    Else
                        sNameList &= ", " & con.EmailAddress
                    End If
                Next

                sReturnValue = sNameList

            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledWithPhone".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledWithPhone".ToUpper Then
                sReturnValue = CurrentActivity.ScheduledWithPhone.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.ScheduledWithPhoneExt".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY ScheduledWithPhoneExt".ToUpper Then
                sReturnValue = CurrentActivity.ScheduledWithPhoneExt.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.CreateDate".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY CreateDate".ToUpper Then
                ' CreateDate and EditDate are reduced to short dates with no time part.
                sReturnValue = CurrentActivity.CreateDate.ToShortDateString
            ElseIf PropertyNameUpper = "ACTIVITY.EditDate".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY EditDate".ToUpper Then
                sReturnValue = CurrentActivity.EditDate.ToShortDateString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurEndTime".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY OccurEndTime".ToUpper Then
                ' The "Long" variants of these date tags only match the dotted form; the space
                ' form has no branch and falls to the fallback value.
                sReturnValue = CurrentActivity.OccurEndTime.ToShortDateString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurEndTimeLong".ToUpper Then
                sReturnValue = CurrentActivity.OccurEndTime.ToLongDateString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurTime".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY OccurTime".ToUpper Then
                sReturnValue = CurrentActivity.OccurTime.ToShortDateString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurTimeLong".ToUpper Then
                sReturnValue = CurrentActivity.OccurTime.ToLongDateString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurDateTime".ToUpper Then
                ' ToString gives the full date and time in the current culture's default format,
                ' ignoring HourFormat.
                sReturnValue = CurrentActivity.OccurTime.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurDateTimeEndTime".ToUpper Then
                sReturnValue = CurrentActivity.OccurEndTime.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.OccurDateTimeLong".ToUpper Then
                ' Joins the long date of OccurTime with the list display time formatted by
                ' HourFormat, giving text of the form long date, " at ", then the time.
                sReturnValue = CurrentActivity.OccurTime.ToLongDateString & " at " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
            ElseIf PropertyNameUpper = "ACTIVITY.OccurDateTimeEndTimeLong".ToUpper Then
                ' Uses the same layout as OccurDateTimeLong, but takes the end values and joins
                ' them with " until ".
                sReturnValue = CurrentActivity.OccurEndTime.ToLongDateString & " until " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
            ElseIf PropertyNameUpper = "ACTIVITY.OccurDateEndTime".ToUpper Then
                ' This tag produces the same text as OccurDateTimeEndTime.
                sReturnValue = CurrentActivity.OccurEndTime.ToString
            ElseIf PropertyNameUpper = "ACTIVITY.StartTime".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY StartTime".ToUpper Then
                ' The short time string of StartTime is passed to GetFormattedTime, which applies
                ' HourFormat to it.
                sReturnValue = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat)

            ElseIf PropertyNameUpper = "ACTIVITY.TimeAndDurationString".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY TimeAndDurationString".ToUpper Then
                ' Produces "start - end [duration]", where Duration is concatenated as its own
                ' string form, e.g. "9:00 AM - 10:00 AM [" followed by the duration and "]".
                sReturnValue = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) & " [" & CurrentActivity.Duration & "]"

            ElseIf PropertyNameUpper = "ACTIVITY.TimeString".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY TimeString".ToUpper Then
                sReturnValue = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)

            ElseIf PropertyNameUpper = "ACTIVITY.Duration".ToUpper OrElse
                PropertyNameUpper = "ACTIVITY Duration".ToUpper Then
                sReturnValue = CurrentActivity.Duration.ToString

            ElseIf PropertyNameUpper = "ACTIVITY.DurationValue".ToUpper OrElse
                    PropertyNameUpper = "ACTIVITY DurationValue".ToUpper OrElse
                    PropertyNameUpper = "ACTIVITY DurationValueHours".ToUpper Then
                ' All three tags, including the space-only "DurationValueHours", return the same
                ' DurationValue string.
                sReturnValue = CurrentActivity.DurationValue.ToString

            ElseIf PropertyNameUpper = "ACTIVITY.ListDisplayOccurEndTime".ToUpper OrElse
                   PropertyNameUpper = "ACTIVITY ListDisplayOccurEndTime".ToUpper Then
                ' Timeless activities return the literal word "Timeless" rather than a formatted
                ' time; this branch does not use the fallback value.
                If CurrentActivity.IsTimeless = True Then
                    sReturnValue = "Timeless"
                Else
                    sReturnValue = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
                End If

            ElseIf PropertyNameUpper = "ACTIVITY.ListDisplayOccurTime".ToUpper OrElse
                   PropertyNameUpper = "ACTIVITY ListDisplayOccurTime".ToUpper Then
                ' The start-time variant applies the same Timeless rule as the end-time branch
                ' above.
                If CurrentActivity.IsTimeless = True Then
                    sReturnValue = "Timeless"
                Else
                    sReturnValue = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
                End If
            ElseIf PropertyNameUpper = "ACTIVITY.TypeName".ToUpper OrElse
               PropertyNameUpper = "ACTIVITY TypeName".ToUpper Then
                sReturnValue = CurrentActivity.TypeName.ToString
            Else
                'Dont want to throw an exception here cause might be a tag for something outside the activity.
                sReturnValue = sEmptyReturnStringValue

            End If

            ' Empty results, such as an activity with no contacts or blank Details, are replaced
            ' by the caller's fallback; when the fallback is itself empty, the result stays empty.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If

            Return sReturnValue

        Catch ex As Exception
            ' Any exception, from a null object, a bad RTF conversion or a converter failure, is
            ' replaced by ACTObjectIsNull with a generic message, and the original exception is
            ' not attached.
            Throw New ExceptionCustom.ACTObjectIsNull("ACT object is null.")
        End Try

    End Function

End Class
