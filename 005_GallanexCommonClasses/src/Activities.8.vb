' Copies the properties of an Act activity, or of an activity template, into a DataRow whose
' columns are named "ACTIVITY <property>", so a schedule grid can show them.
' PopulateActivityRowSchedule calls PopulateDataRowFromActivity first and then, if asked, adds
' contact-derived columns. For a short, non-timeless activity flagged for the all-day banner, it
' also adds a second, fully populated copy of the row marked as a timeless banner. The activity
' path wraps each group of assignments in its own Try, so a failure is rethrown with a label
' naming that group; the template path fills its row inline under one handler. Both open the row
' with BeginEdit, close it with EndEdit, and reduce RTF, HTML or span-marked details to plain text
' through the RTF helpers.
Imports Gallanex.Common.Utilities
Partial Public Class Activities
    ''' <summary>
    ''' Either returns True or throws: every exception below is rethrown, so no path returns False.
    ''' Callers must supply a row whose table has every "ACTIVITY ..." column written here, because
    ''' a missing column throws inside its group.
    ''' </summary>
    Friend Shared Function PopulateDataRowFromActivity(ByVal HostFramework As Act.Framework.ActFramework, ByRef cDataRow As DataRow, ByVal cActivity As Act.Framework.Activities.Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer) As Boolean
        Try
            ' BeginEdit holds the changes until EndEdit. On any throw, EndEdit is skipped and the
            ' row stays in edit mode, which is why PopulateActivityRowSchedule calls EndEdit in
            ' its own handler.
            cDataRow.BeginEdit()
            ' The column holding the activity object itself is optional, so it is tested before
            ' writing. The other columns are written without a check.
            If cDataRow.Table.Columns("ACTActivity") IsNot Nothing Then
                cDataRow("ACTActivity") = cActivity
            End If
            ' This sits outside the labelled groups, so a failure here reaches the outer handler
            ' with no group name attached.
            cDataRow("ACTIVITY ScheduledWith") = GetMultipleContactNames(HostFramework, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder)
            ' Each group rethrows with a message naming its first and last column, keeping the
            ' original as the inner exception, so a logged failure shows which block of
            ' assignments broke.
            Try
                cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
                cDataRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
                cDataRow("ACTIVITY AccessorName") = cActivity.AccessorName
                cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
                cDataRow("ACTIVITY ActivityId") = cActivity.ActivityId
                cDataRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
                cDataRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
                cDataRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
                ' The colour is stored as its ARGB integer so the column can hold a plain number.
                cDataRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
                ' Every normal row is marked as not a banner. Only the extra row built in
                ' PopulateActivityRowSchedule sets this to True.
                cDataRow("ACTIVITY IsBanner") = False
                cDataRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
                cDataRow("ACTIVITY CreateDate") = cActivity.CreateDate
            Catch ex As Exception
                Throw New Exception("ACTIVITY AccessorActivityId-CreateDate", ex)
            End Try
            Try
                cDataRow("ACTIVITY ContactCount") = cActivity.ContactCount
                cDataRow("ACTIVITY Duration") = cActivity.Duration
                ' DurationValue is a tick count (it is also passed to AddTicks below). Dividing by
                ' 10,000,000 gives seconds and by 60 gives minutes. VB "/" yields a Double, so
                ' fractions survive: 54,000,000,000 ticks gives 5400 s, which is 90 minutes here
                ' and 1.5 on the next line.
                cDataRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
                cDataRow("ACTIVITY DurationValueHours") = cActivity.DurationValue / 10000000 / 60 / 60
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
                ' Timeless rows get a computed OccurEndTime of start plus duration minus one hour,
                ' while EndTime takes the activity's own OccurEndTime. For a start of 00:00 and a
                ' one-day duration (864,000,000,000 ticks), OccurEndTime becomes 23:00 the same
                ' day.
                If cActivity.IsTimeless Then
                    cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime
                    cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
                    cDataRow("ACTIVITY StartTime") = cActivity.OccurTime
                    cDataRow("ACTIVITY EndTime") = cActivity.OccurEndTime
                    cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
                    ' The text is "<start> - <end> [<Duration>]", and each time passes through
                    ' DateString.GetFormattedTime with the caller's HourFormat.
                    cDataRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                    cDataRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
                Else
                    cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime
                    cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                    cDataRow("ACTIVITY ListDisplayOccurTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
                    cDataRow("ACTIVITY ListDisplayOccurEndTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)
                    cDataRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                    cDataRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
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
                ' A nonzero recurrence frequency forces the recurring flag to True, overriding the
                ' value written earlier from IsRecurringEvent. A zero frequency leaves that
                ' earlier value in place.
                If cActivity.RecurFreq <> 0 Then
                    cDataRow("ACTIVITY IsRecurringEvent") = True
                End If
                cDataRow("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
                cDataRow("ACTIVITY RecurMonth") = cActivity.RecurMonth
                cDataRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
                cDataRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

                ' UnAssignedResourceText is the placeholder kept when the activity has no
                ' resources. The first name replaces it and later names are appended with a comma
                ' and no space, so two resources "Room A" and "Projector" give "Room A,Projector".
                Dim sResources As String = UnAssignedResourceText
                For Each cActivityResource As Act.Framework.ActivityResources.ActivityResource In cActivity.GetActivityResourcesFromDB
                    If sResources = UnAssignedResourceText Then
                        sResources = cActivityResource.Name
                    Else
                        sResources = sResources & "," & cActivityResource.Name
                    End If
                Next
                cDataRow("ACTIVITY Resources") = sResources

                cDataRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
                cDataRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
                cDataRow("ACTIVITY SourceId") = cActivity.SourceId.ToString
                Dim cCalendar As Globalization.Calendar
                cCalendar = New System.Globalization.GregorianCalendar
                ' With the FirstDay rule and Monday as the week start, week 1 runs from 1 January
                ' to the first Sunday. If 1 January is a Sunday, that day alone is week 1, and
                ' Monday 2 January starts week 2.
                cDataRow("ACTIVITY StartTimeWeek") = cCalendar.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                cDataRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

                cDataRow("ACTIVITY Type") = cActivity.Type.ToString
                cDataRow("ACTIVITY TypeId") = cActivity.TypeId
                cDataRow("ACTIVITY TypeImage") = cActivity.TypeImage.ToString

                cDataRow("ACTIVITY TypeName") = cActivity.TypeName
                cDataRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

            Catch ex As Exception
                Throw New Exception("ACTIVITY MasterActivityId-UseAllDayBanner", ex)
            End Try

            ' Private fields are shown by default and hidden only when the activity is private and
            ' the logged-in user is not its organizer. If that check throws, the exception is
            ' swallowed and the fields stay visible.
            Dim lDisplayPrivateFields As Boolean = True
            Try
                Try
                    If cActivity.IsPrivate Then
                        If cActivity.IsLoggedUserOrganizer = False Then
                            lDisplayPrivateFields = False
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' When hidden, none of these columns is written, so they keep their prior row
                ' values. Each inner Try swallows its own errors, so one failing subgroup does not
                ' stop the others, and columns assigned before a failure keep their new values.
                If lDisplayPrivateFields Then
                    Try
                        cDataRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
                        cDataRow("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
                        cDataRow("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
                    Catch ex As Exception
                    End Try
                    Try
                        cDataRow("ACTIVITY Regarding") = cActivity.Regarding
                        cDataRow("ACTIVITY Location") = cActivity.Location
                        cDataRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
                        cDataRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
                        cDataRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
                        cDataRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
                    Catch ex As Exception
                    End Try
                    Try
                        ' The first matching format wins: an RTF prefix is converted through the
                        ' supplied RichTextBox, then an HTML doctype prefix, then any text
                        ' containing a closing span tag. Anything else is stored as is. A Nothing
                        ' value throws on StartsWith, the error is swallowed, and both detail
                        ' columns are left untouched.
                        Dim lDetails As String = cActivity.Details
                        If lDetails.StartsWith("{\rtf") Then
                            lDetails = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
                        ElseIf lDetails.StartsWith("<!DOCTYPE html") Then
                            lDetails = RTF.ConvertHTMLtoTXT(lDetails)
                        ElseIf lDetails.ToString.Contains("</span>") Then
                            lDetails = RTF.ConvertSpantoTXT(lDetails)
                        End If
                        cDataRow("ACTIVITY Details") = lDetails

                        ' The icon flag is True exactly when the converted text is non-empty, so
                        ' markup that reduces to nothing shows no icon.
                        If cDataRow("ACTIVITY Details") = String.Empty Then
                            cDataRow("ACTIVITY DetailsIcon") = False
                        Else
                            cDataRow("ACTIVITY DetailsIcon") = True
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
                Throw New Exception("ACTIVITY lDisplayPrivateFields", ex)
            End Try
            cDataRow.EndEdit()
            Return True
        Catch ex As Exception
            ' Rethrows a new exception carrying the same message, with the original kept as the
            ' inner exception.
            Throw New Exception(ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Fills one schedule row from an activity and may append a second banner row to the same
    ''' table. Group failures inside the activity copy are logged rather than propagated, while
    ''' failures in the contact step or the banner step are wrapped and thrown.
    ''' </summary>
    Public Shared Sub PopulateActivityRowSchedule(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef cRowSchedule As DataRow, ByVal cActivity As Act.Framework.Activities.Activity, ByVal lShowActColorRules As Boolean, ByRef mGridex As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer)
        Try
            ' A failure while copying activity fields is logged, and EndEdit closes the edit the
            ' failed call left open. Processing then continues with whatever columns were filled
            ' before the failure.
            PopulateDataRowFromActivity(HostFramework, cRowSchedule, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
        Catch ex As Exception
            LogError.Write(ex, "PopulateActivityRowSchedule:PopulateDataRowFromActivity")
            cRowSchedule.EndEdit()
        End Try
        Try
            ' Contact-derived columns are filled only when the caller asks for them, and any error
            ' is rethrown under this call's name.
            If lPullContactFields Then
                PopulateDataRowFromActivityContacts(HostApplication, HostFramework, cRowSchedule, cActivity, mGridex, sDataMembers)
            End If
        Catch ex As Exception
            Throw New Exception("PopulateDataRowFromActivityContacts", ex)
        End Try
        Try
            ' An extra banner row is needed only for a non-timeless activity with the banner flag
            ' whose span is under one whole day. 09:00 to 17:00 has Days = 0 and qualifies, while
            ' 09:00 to 10:00 the next day is 25 hours, has Days = 1, and gets no extra row.
            If cActivity.UseAllDayBanner And cActivity.IsTimeless = False And (cActivity.OccurEndTime - cActivity.OccurTime).Days < 1 Then
                Dim cRowScheduleMulti As DataRow
                ' NewRow gives a detached row with the table's columns. It is populated with the
                ' same code and options as the main row, so the two rows differ only in the two
                ' flags forced below.
                cRowScheduleMulti = cRowSchedule.Table.NewRow()
                PopulateDataRowFromActivity(HostFramework, cRowScheduleMulti, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
                If lPullContactFields Then
                    PopulateDataRowFromActivityContacts(HostApplication, HostFramework, cRowScheduleMulti, cActivity, mGridex, sDataMembers)
                End If
                cRowScheduleMulti("ACTIVITY IsTimeless") = True
                cRowScheduleMulti("ACTIVITY IsBanner") = True

                ' The row is added only after it is fully populated and flagged. If anything above
                ' throws, no banner row is added, and the main row remains the only one for the
                ' activity.
                cRowSchedule.Table.Rows.Add(cRowScheduleMulti)
            End If
        Catch ex As Exception
            Throw New Exception("cActivity.UseAllDayBanner", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a row from an activity template inline rather than through
    ''' PopulateDataRowFromActivity. It has no private-field check, formats times with
    ''' ToShortTimeString instead of HourFormat, and builds ScheduledWith from the template's
    ''' contacts.
    ''' </summary>
    Public Shared Sub PopulateActivityRowScheduleFromTemplate(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef cRowSchedule As DataRow, ByRef cActivity As Act.Framework.Activities.ActivityTemplate, ByVal lShowActColorRules As Boolean, ByRef m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, ByVal sDividerCharacter As String, ByVal RTFBox As RichTextBox)
        Try
            cRowSchedule.BeginEdit()
            ' Display names are joined with ", ". A divider is appended unless there is exactly
            ' one contact, so "Ann" and "Bob" with divider ";" give "Ann, Bob;", one contact gives
            ' "Ann", and none gives just ";".
            Dim lActivityContactName As String = String.Empty
            For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                If lActivityContactName = String.Empty Then
                    lActivityContactName = cActivityContact.DisplayName
                Else
                    lActivityContactName = lActivityContactName & ", " & cActivityContact.DisplayName
                End If
            Next
            If cActivity.ActivityContacts.Count <> 1 Then
                lActivityContactName = lActivityContactName & (sDividerCharacter)
            End If
            If lPullContactFields Then
                Dim lDataFromContact As String = String.Empty
                ' Each contact is loaded by its key, and every grid column whose DataMember occurs
                ' in sDataMembers is filled from it. IndexOf is a substring test, so a name found
                ' anywhere within that string qualifies.
                For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    Dim cContact As Act.Framework.Contacts.Contact
                    cContact = GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)
                    For Each lColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
                        If sDataMembers.IndexOf(lColumn.DataMember) > -1 Then
                            lDataFromContact = GetDataStringFromField(HostFramework, cContact, lColumn, cRowSchedule)
                            ' Empty values are skipped. The first value for a column replaces
                            ' DBNull and later ones are appended with " ; ", so phones "111" and
                            ' "222" from two contacts give "111 ; 222". A failure on one column is
                            ' swallowed and the loop moves on.
                            If lDataFromContact <> String.Empty Then
                                Try
                                    If cRowSchedule(lColumn.DataMember) Is System.DBNull.Value Then
                                        cRowSchedule(lColumn.DataMember) = lDataFromContact
                                    Else
                                        cRowSchedule(lColumn.DataMember) = cRowSchedule(lColumn.DataMember) + " ; " + lDataFromContact
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                Next
            End If
            ' From here on there is no per-group labelling: any failure jumps to the outer
            ' handler, which skips EndEdit.
            cRowSchedule("ACTIVITY ACCESSORID") = cActivity.AccessorId
            cRowSchedule("ACTIVITY AccessorName") = cActivity.AccessorName
            cRowSchedule("ACTIVITY ActivityId") = cActivity.ActivityId
            cRowSchedule("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRowSchedule("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRowSchedule("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRowSchedule("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            cRowSchedule("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            cRowSchedule("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
            cRowSchedule("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
            cRowSchedule("ACTIVITY ContactCount") = cActivity.ContactCount

            cRowSchedule("ACTIVITY Duration") = cActivity.Duration
            cRowSchedule("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
            cRowSchedule("ACTIVITY DurationValueHours") = cActivity.DurationValue / 10000000 / 60 / 60
            cRowSchedule("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp

            cRowSchedule("ACTIVITY EndTime") = cActivity.EndTime
            cRowSchedule("ACTIVITY ExternalId") = cActivity.ExternalId
            cRowSchedule("ACTIVITY HasAttachment") = cActivity.HasAttachment
            cRowSchedule("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString

            cRowSchedule("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
            cRowSchedule("ACTIVITY IsEvent") = cActivity.IsEvent
            cRowSchedule("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRowSchedule("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
            cRowSchedule("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
            cRowSchedule("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
            cRowSchedule("ACTIVITY IsPrivate") = cActivity.IsPrivate

            cRowSchedule("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRowSchedule("ACTIVITY IsTimeless") = cActivity.IsTimeless
            ' A timeless template row is pinned to midnight of its date and given a fixed
            ' 300-second (five-minute) span, so a timeless entry at 14 March 10:00 becomes 00:00
            ' to 00:05 that day.
            If cActivity.IsTimeless Then
                cRowSchedule("ACTIVITY OccurTime") = cActivity.OccurTime.Date
                cRowSchedule("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
            Else
                cRowSchedule("ACTIVITY OccurTime") = cActivity.OccurTime
                cRowSchedule("ACTIVITY OccurEndTime") = cActivity.OccurEndTime

            End If
            cRowSchedule("ACTIVITY Location") = cActivity.Location

            cRowSchedule("ACTIVITY MasterActivityId") = cActivity.MasterActivityId

            cRowSchedule("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRowSchedule("ACTIVITY OriginalTime") = cActivity.OriginalTime

            cRowSchedule("ACTIVITY Priority") = cActivity.Priority.ToString
            cRowSchedule("ACTIVITY PriorityId") = cActivity.PriorityId
            cRowSchedule("ACTIVITY PriorityName") = cActivity.PriorityName

            cRowSchedule("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRowSchedule("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
            cRowSchedule("ACTIVITY Regarding") = cActivity.Regarding
            cRowSchedule("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRowSchedule("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRowSchedule("ACTIVITY ScheduledWith") = lActivityContactName
            cRowSchedule("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRowSchedule("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRowSchedule("ACTIVITY SourceId") = cActivity.SourceId.ToString
            cRowSchedule("ACTIVITY StartTime") = cActivity.StartTime
            Dim cCalendar As Globalization.Calendar
            cCalendar = New System.Globalization.GregorianCalendar
            ' This uses the same week rule as the activity path: weeks start on Monday, and week 1
            ' is the one containing 1 January.
            cRowSchedule("ACTIVITY StartTimeWeek") = cCalendar.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRowSchedule("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
            ' Unlike the activity path, times here ignore HourFormat, and the duration follows two
            ' spaces and a "Duration:" label instead of brackets.
            cRowSchedule("ACTIVITY TimeAndDurationString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString & "  Duration: " & cActivity.Duration
            cRowSchedule("ACTIVITY TimeString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString

            cRowSchedule("ACTIVITY Type") = cActivity.Type.ToString
            cRowSchedule("ACTIVITY TypeId") = cActivity.TypeId

            cRowSchedule("ACTIVITY TypeName") = cActivity.TypeName
            cRowSchedule("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

            Try
                ' This uses the same format detection as the activity path. Any failure, including
                ' a Nothing value, is swallowed and leaves both detail columns unwritten.
                Dim lDetails As String = cActivity.Details
                If lDetails.StartsWith("{\rtf") Then
                    lDetails = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
                ElseIf lDetails.StartsWith("<!DOCTYPE html") Then
                    lDetails = RTF.ConvertHTMLtoTXT(lDetails)
                ElseIf lDetails.ToString.Contains("</span>") Then
                    lDetails = RTF.ConvertSpantoTXT(lDetails)
                End If
                cRowSchedule("ACTIVITY Details") = lDetails
                If cRowSchedule("ACTIVITY Details") = String.Empty Then
                    cRowSchedule("ACTIVITY DetailsIcon") = False
                Else
                    cRowSchedule("ACTIVITY DetailsIcon") = True
                End If
            Catch ex As Exception
            End Try

            cRowSchedule.EndEdit()
        Catch ex As Exception
            ' Rethrows the caught exception to the caller without wrapping. Because EndEdit was
            ' skipped, the row is still in edit mode.
            Throw ex
        End Try
    End Sub
End Class
