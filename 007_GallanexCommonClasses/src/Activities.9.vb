' Reads and updates date, time and display values of an ACT activity. UpdateActivityOccurDate
' moves an activity to a new day while keeping its start time and duration, then saves it with
' Update. The GetValue overloads take a property name in either "ACTIVITY.Name" or "ACTIVITY Name"
' form, in any letter case, and return that property as display text. Empty results are replaced
' with a default string supplied by the caller. Any failure during the lookup reaches the caller
' as an ACTObjectIsNull exception.
Imports System.Windows.Forms
Imports Act.Framework.Core
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.ContactAttributes
Imports Act.Framework.CoreAttributes
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.ColumnTools

Partial Public Class Activities

#Region "UpdateActivityOccurDate"
    ''' <summary>
    ''' Only the calendar day comes from NewOccurDate; the time of day is taken from the activity's
    ''' current StartTime. The end is rebuilt from DurationValue so the activity keeps its length
    ''' after the move.
    ''' </summary>
    Public Shared Function UpdateActivityOccurDate(ByVal cActivity As Act.Framework.Activities.Activity, ByVal NewOccurDate As Date) As Boolean
        Try
            ' Any time portion of NewOccurDate is dropped. For example, a new day with time 17:00
            ' and an activity starting at 09:30:00 gives the new day at 09:30:00.
            Dim NewDate As DateTime = New Date(NewOccurDate.Year, NewOccurDate.Month, NewOccurDate.Day, cActivity.StartTime.Hour, cActivity.StartTime.Minute, cActivity.StartTime.Second)
            Dim Duration As Long = cActivity.DurationValue

            'Resets the activity time
            cActivity.OccurTime = NewDate
            ' AddTicks reads DurationValue as 100-nanosecond ticks, so a value of 18,000,000,000
            ' sets the end 30 minutes after the new start.
            cActivity.OccurEndTime = NewDate.AddTicks(Duration)
            ' A negative duration would put the end before the start; clamping keeps the end no
            ' earlier than the start before the activity is saved.
            If cActivity.OccurTime > cActivity.OccurEndTime Then cActivity.OccurEndTime = cActivity.OccurTime 'If Occur date is after End date then make End date the same as Occur Date
            cActivity.Update()
        Catch ex As Exception
            ' Any failure, including one from Update, is passed back to the caller, so the method
            ' never returns False.
            Throw ex
        End Try

        ' Reached only when every assignment and the Update call succeeded.
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Passes 0 as HourFormat to the full overload, so any time-based property is formatted with
    ''' whatever DateString.GetFormattedTime does for 0.
    ''' </summary>
    Public Overloads Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String) As Object
        Return GetValue(PropertyName, CurrentActivity, sEmptyReturnStringValue, 0)
    End Function

    ''' <summary>
    ''' Returns sEmptyReturnStringValue both for property names it does not recognise and for
    ''' properties whose text comes out empty. HourFormat is used only by cases that call
    ''' DateString.GetFormattedTime.
    ''' </summary>
    Public Overloads Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String, ByVal HourFormat As Integer) As String
        Dim sValue As String
        Try
            sValue = String.Empty
            ' A null activity is caught below and rethrown as the same exception type with a
            ' different message.
            If CurrentActivity Is Nothing Then Throw New ExceptionCustom.ACTObjectIsNull("ACT activity object is null.")
            ' Both the input and each Case constant are upper-cased, so matching ignores letter
            ' case. A null PropertyName fails here and surfaces as ACTObjectIsNull.
            Select Case PropertyName.ToUpper

#Region "Activity properties - these return 1 value"
                Case "ACTIVITY.AccessorName".ToUpper, "ACTIVITY AccessorName".ToUpper
                    sValue = CurrentActivity.AccessorName.ToString()
                Case "ACTIVITY.ActivityContacts".ToUpper, "ACTIVITY ActivityContacts".ToUpper
                    Dim TempReturnValue As String = String.Empty
                    ' Joins contact display names with ", ", for example contacts X and Y give "X,
                    ' Y". The check tests for empty text rather than the first item, so an empty
                    ' first name is overwritten by the next one without a leading separator.
                    For Each oActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If TempReturnValue = String.Empty Then
                            TempReturnValue = oActivityContact.DisplayName
                        Else
                            TempReturnValue = TempReturnValue & ", " & oActivityContact.DisplayName
                        End If
                    Next
                    sValue = TempReturnValue
                Case "ACTIVITY.AlarmDue".ToUpper, "ACTIVITY AlarmDue".ToUpper
                    sValue = CurrentActivity.AlarmDue.ToString()
                Case "ACTIVITY.AssociatedWith".ToUpper, "ACTIVITY AssociatedWith".ToUpper
                    sValue = CurrentActivity.AssociatedWith.ToString()
                Case "ACTIVITY.ContactCount".ToUpper, "ACTIVITY ContactCount".ToUpper
                    Dim iContactCount As Integer = CurrentActivity.ContactCount
                    sValue = iContactCount.ToString()
                Case "ACTIVITY.Details".ToUpper, "ACTIVITY Details".ToUpper
                    'If the description is in RTF convert it to text.
                    If CurrentActivity.Details.Length >= 5 Then
                        ' Details starting with "{\rtf" are treated as RTF. The length check above
                        ' keeps Substring from throwing on text shorter than five characters.
                        If CurrentActivity.Details.Substring(0, 5) = "{\rtf" Then
                            ' The RichTextBox parses the RTF and exposes plain text through its
                            ' Text property. Using disposes the control once the text has been
                            ' read.
                            Using rtfText As RichTextBox = New RichTextBox()
                                rtfText.Rtf = CurrentActivity.Details
                                sValue = rtfText.Text
                            End Using
                        Else
                            sValue = CurrentActivity.Details.ToString()
                        End If
                    Else
                        sValue = CurrentActivity.Details.ToString()
                    End If

                Case "ACTIVITY.EventName".ToUpper, "ACTIVITY EventName".ToUpper
                    sValue = CurrentActivity.EventName.ToString()
                Case "ACTIVITY.InvitationStatus".ToUpper, "ACTIVITY InvitationStatus".ToUpper
                    sValue = CurrentActivity.InvitationStatus.ToString
                Case "ACTIVITY.Location".ToUpper, "ACTIVITY Location".ToUpper
                    sValue = CurrentActivity.Location.ToString()
                Case "ACTIVITY.Organizer".ToUpper, "ACTIVITY Organizer".ToUpper
                    sValue = CurrentActivity.Organizer.ToString()
                Case "ACTIVITY.PriorityId".ToUpper, "ACTIVITY PriorityId".ToUpper
                    Dim iPriorityId As Integer = CurrentActivity.PriorityId
                    sValue = iPriorityId.ToString()
                Case "ACTIVITY.PriorityName".ToUpper, "ACTIVITY PriorityName".ToUpper
                    sValue = CurrentActivity.PriorityName.ToString()
                Case "ACTIVITY.RecurCount".ToUpper, "ACTIVITY RecurCount".ToUpper
                    Dim iRecurCount As Integer = CurrentActivity.RecurCount
                    sValue = iRecurCount.ToString()
                Case "ACTIVITY.RecurEndDate".ToUpper, "ACTIVITY RecurEndDate".ToUpper
                    Dim dRecurEndDate As Date = CurrentActivity.RecurEndDate
                    ' ToShortDateString drops the time and uses the current culture's short date
                    ' pattern. The other short-date cases below do the same.
                    sValue = dRecurEndDate.ToShortDateString
                Case "ACTIVITY.Regarding".ToUpper, "ACTIVITY Regarding".ToUpper
                    sValue = CurrentActivity.Regarding.ToString()
                Case "ACTIVITY.Resources".ToUpper, "ACTIVITY Resources".ToUpper
                    'This is required using this GetActivityResourcesFromDB call to pick up new resources that may of being added(added through the editing forms).
                    Dim sResourcesText As String = UnAssignedResourceText
                    For Each oActivityResources As ActivityResource In CurrentActivity.GetActivityResourcesFromDB
                        If sResourcesText = UnAssignedResourceText Then
                            sResourcesText = oActivityResources.Name
                        Else
                            sResourcesText = sResourcesText & "," & oActivityResources.Name
                        End If
                    Next
                    sValue = sResourcesText

                Case "ACTIVITY.ScheduledBy".ToUpper, "ACTIVITY ScheduledBy".ToUpper
                    sValue = CurrentActivity.ScheduledBy.ToString()
                Case "ACTIVITY.ScheduledFor".ToUpper, "ACTIVITY ScheduledFor".ToUpper
                    sValue = CurrentActivity.ScheduledFor.ToString()
                Case "ACTIVITY.ScheduledWith".ToUpper, "ACTIVITY ScheduledWith".ToUpper
                    Dim TempReturnValue As String = String.Empty
                    ' Produces the same text as the ActivityContacts case.
                    For Each oActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If TempReturnValue = String.Empty Then
                            TempReturnValue = oActivityContact.DisplayName
                        Else
                            TempReturnValue = TempReturnValue & ", " & oActivityContact.DisplayName
                        End If
                    Next
                    sValue = TempReturnValue
                Case "ACTIVITY.ScheduledWithCompany".ToUpper, "ACTIVITY ScheduledWithCompany".ToUpper
                    Dim TempReturnValue As String = String.Empty
                    ' Same joining rule as the contact names, applied to CompanyName. Contacts
                    ' with empty company names can leave extra ", " separators after the first
                    ' non-empty entry.
                    For Each oActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If TempReturnValue = String.Empty Then
                            TempReturnValue = oActivityContact.CompanyName
                        Else
                            TempReturnValue = TempReturnValue & ", " & oActivityContact.CompanyName
                        End If
                    Next
                    sValue = TempReturnValue
                Case "ACTIVITY.ScheduledWithEmail".ToUpper, "ACTIVITY ScheduledWithEmail".ToUpper
                    Dim TempReturnValue As String = String.Empty
                    For Each oActivityContact As ActivityContact In CurrentActivity.ActivityContacts
                        If TempReturnValue = String.Empty Then
                            TempReturnValue = oActivityContact.EmailAddress
                        Else
                            TempReturnValue = TempReturnValue & ", " & oActivityContact.EmailAddress
                        End If
                    Next
                    sValue = TempReturnValue
                Case "ACTIVITY.ScheduledWithPhone".ToUpper, "ACTIVITY ScheduledWithPhone".ToUpper
                    ' Read directly from the activity rather than built from the contact list.
                    sValue = CurrentActivity.ScheduledWithPhone.ToString
                Case "ACTIVITY.ScheduledWithPhoneExt".ToUpper, "ACTIVITY ScheduledWithPhoneExt".ToUpper
                    sValue = CurrentActivity.ScheduledWithPhoneExt.ToString
                Case "ACTIVITY.CreateDate".ToUpper, "ACTIVITY CreateDate".ToUpper
                    Dim dCreateDate As Date = CurrentActivity.CreateDate
                    sValue = dCreateDate.ToShortDateString()
                Case "ACTIVITY.EditDate".ToUpper, "ACTIVITY EditDate".ToUpper
                    Dim dEditDate As Date = CurrentActivity.EditDate
                    sValue = dEditDate.ToShortDateString
                Case "ACTIVITY.OccurEndTime".ToUpper, "ACTIVITY OccurEndTime".ToUpper
                    Dim dOccurEndTime As Date = CurrentActivity.OccurEndTime
                    sValue = dOccurEndTime.ToShortDateString
                Case "ACTIVITY.OccurTime".ToUpper, "ACTIVITY OccurTime".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurTime
                    sValue = dOccurTime.ToShortDateString
                ' This case and the other Long or DateTime variants below match only the dotted
                ' "ACTIVITY." form, not the space-separated one.
                Case "ACTIVITY.OccurTimeLong".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurTime
                    sValue = dOccurTime.ToLongDateString
                Case "ACTIVITY.OccurEndTimeLong".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurEndTime
                    sValue = dOccurTime.ToLongDateString
                Case "ACTIVITY.OccurDateTime".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurTime
                    ' Date.ToString gives the current culture's general date and time, unlike the
                    ' date-only cases above.
                    sValue = dOccurTime.ToString
                Case "ACTIVITY.OccurDateTimeEndTime".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurEndTime
                    sValue = dOccurTime.ToString
                Case "ACTIVITY.OccurDateTimeLong".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurTime
                    ' The date part comes from OccurTime in long form, while the time part comes
                    ' from ListDisplayOccurTime passed through GetFormattedTime with HourFormat.
                    sValue = dOccurTime.ToLongDateString & " at " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
                Case "ACTIVITY.OccurDateTimeEndTimeLong".ToUpper
                    Dim dOccurTime As Date = CurrentActivity.OccurEndTime
                    sValue = dOccurTime.ToLongDateString & " at " & DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
                Case "ACTIVITY.OccurDateEndTime".ToUpper
                    Dim dEndTime As Date = CurrentActivity.OccurEndTime
                    sValue = dEndTime.ToString
                Case "ACTIVITY.StartTime".ToUpper, "ACTIVITY StartTime".ToUpper
                    Dim dStartTime As Date = CurrentActivity.StartTime
                    sValue = dStartTime.ToShortTimeString
                Case "ACTIVITY.TimeAndDurationString".ToUpper, "ACTIVITY TimeAndDurationString".ToUpper
                    ' Builds "start - end [duration]". Both times are first turned into short time
                    ' strings and then reformatted by GetFormattedTime using HourFormat.
                    sValue = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) & " [" & CurrentActivity.Duration & "]"
                Case "ACTIVITY.TimeString".ToUpper, "ACTIVITY TimeString".ToUpper
                    Dim dStartTime As Date = CurrentActivity.StartTime
                    sValue = DateString.GetFormattedTime(dStartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)
                Case "ACTIVITY.Duration".ToUpper, "ACTIVITY Duration".ToUpper
                    sValue = CurrentActivity.Duration.ToString()
                Case "ACTIVITY.DurationValue".ToUpper, "ACTIVITY DurationValue".ToUpper
                    Dim lDuration As Long = CurrentActivity.DurationValue
                    sValue = lDuration.ToString()
                Case "ACTIVITY.ListDisplayOccurEndTime".ToUpper, "ACTIVITY ListDisplayOccurEndTime".ToUpper
                    ' Timeless activities give an empty string here, which the check after the
                    ' Select replaces with sEmptyReturnStringValue.
                    If CurrentActivity.IsTimeless Then
                        sValue = String.Empty
                    Else
                        sValue = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurEndTime, HourFormat)
                    End If
                Case "ACTIVITY.ListDisplayOccurTime".ToUpper, "ACTIVITY ListDisplayOccurTime".ToUpper
                    If CurrentActivity.IsTimeless Then
                        sValue = String.Empty
                    Else
                        sValue = DateString.GetFormattedTime(CurrentActivity.ListDisplayOccurTime, HourFormat)
                    End If
                Case "ACTIVITY.TypeName".ToUpper, "ACTIVITY TypeName".ToUpper
                    sValue = CurrentActivity.TypeName.ToString()

                Case Else
                    ' An unrecognised property name returns the caller's default rather than
                    ' throwing.
                    sValue = sEmptyReturnStringValue

            End Select
#End Region


            ' Any case that produced empty text also returns the default, so a caller cannot tell
            ' an empty property from an unknown name.
            If sValue = String.Empty Then sValue = sEmptyReturnStringValue
            Return sValue
        Catch ex As Exception
            ' Every exception from the lookup, including null input, property access or RTF
            ' parsing, is replaced by ACTObjectIsNull with this fixed message. The original
            ' exception is not attached.
            Throw New ACTObjectIsNull("ACT object is null.")
        End Try
    End Function
End Class
