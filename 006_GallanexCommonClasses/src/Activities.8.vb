' Fills grid-bound DataRows, whose columns are named "ACTIVITY ...", from Act.Framework activities
' and activity templates. PopulateDataRowFromActivity copies an activity's properties into a row
' in labelled groups and hides private fields when the logged user is not the organizer.
' PopulateActivityRowSchedule wraps that call, optionally adds contact columns, and appends a
' second banner row for short all-day-banner activities. PopulateActivityRowScheduleFromTemplate
' fills a row from an ActivityTemplate, building the scheduled-with names and contact columns
' itself. Each row is edited between BeginEdit and EndEdit, and the target table must already
' define the columns written.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Activities

Imports Gallanex.Common.Utilities

Imports Janus.Windows.GridEX

#End Region
Partial Public Class Activities


#Region " Consts "

#End Region

#Region " Shared Methods "


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' PopulateDataRowFromActivity
  ''' </summary>
  ''' <param name="cActivity"></param>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function PopulateDataRowFromActivity(ByVal HostFramework As Act.Framework.ActFramework, ByRef cDataRow As DataRow, ByVal cActivity As Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, ByVal HourFormat As Integer) As Boolean

    ' Any exception is rethrown with the inner message kept, so callers see the group label below.
    ' On failure EndEdit is never reached and the row stays in edit mode;
    ' PopulateActivityRowSchedule closes it in its handler.
    Try

      ' Defers row change events and validation until EndEdit, so the many single-column writes
      ' below are committed together.
      cDataRow.BeginEdit()
      ' The ACTActivity column is optional; Columns.Item returns Nothing for an unknown name, so
      ' the activity object is stored only in tables that define it.
      If cDataRow.Table.Columns.Item("ACTActivity") IsNot Nothing Then
        cDataRow.Item("ACTActivity") = cActivity
      End If

      cDataRow.Item("ACTIVITY ScheduledWith") =
        GetMultipleContactNames(HostFramework, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder)

      ' Each group rethrows with a label naming its first and last column, so a missing column or
      ' a type mismatch can be traced to the range being written.
      Try

        cDataRow.Item("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
        cDataRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
        cDataRow.Item("ACTIVITY AccessorName") = cActivity.AccessorName
        cDataRow.Item("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
        cDataRow.Item("ACTIVITY ActivityId") = cActivity.ActivityId
        cDataRow.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString()
        cDataRow.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
        cDataRow.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue
        ' The colour is stored as its ARGB integer so the column can be a plain Int32;
        ' Color.FromArgb restores it.
        cDataRow.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb()
        ' The main row is never a banner; PopulateActivityRowSchedule sets this to True only on
        ' the extra banner row it creates.
        cDataRow.Item("ACTIVITY IsBanner") = False
        cDataRow.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString()
        cDataRow.Item("ACTIVITY CreateDate") = cActivity.CreateDate

      Catch ex As Exception
        Throw New Exception("ACTIVITY AccessorActivityId-CreateDate", ex)
      End Try

      Try

        cDataRow.Item("ACTIVITY ContactCount") = cActivity.ContactCount
        cDataRow.Item("ACTIVITY Duration") = cActivity.Duration
        ' DurationValue is in ticks (it is also passed to AddTicks below): dividing by 10,000,000
        ' gives seconds, then by 60 gives minutes. Example: 54,000,000,000 ticks becomes 5,400 s,
        ' then 90 minutes, and 1.5 in DurationValueHours.
        cDataRow.Item("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
        cDataRow.Item("ACTIVITY DurationValueHours") = cActivity.DurationValue / 10000000 / 60 / 60
        cDataRow.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
        cDataRow.Item("ACTIVITY EditDate") = cActivity.EditDate
        cDataRow.Item("ACTIVITY EventName") = cActivity.EventName
        cDataRow.Item("ACTIVITY ExternalId") = cActivity.ExternalId
        cDataRow.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
        cDataRow.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString()
        cDataRow.Item("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
        cDataRow.Item("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
        cDataRow.Item("ACTIVITY IsCleared") = cActivity.IsCleared
        cDataRow.Item("ACTIVITY IsEvent") = cActivity.IsEvent
        cDataRow.Item("ACTIVITY IsFirstOccurrence") = cActivity.IsFirstOccurrence
        cDataRow.Item("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
        cDataRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
        cDataRow.Item("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
        cDataRow.Item("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
        cDataRow.Item("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
        cDataRow.Item("ACTIVITY IsPrivate") = cActivity.IsPrivate
        cDataRow.Item("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless
        cDataRow.Item("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent
        cDataRow.Item("ACTIVITY LeadMinutes") = cActivity.LeadMinutes

      Catch ex As Exception
        Throw New Exception("ACTIVITY ContactCount-LeadMinutes", ex)
      End Try


      Try

        cDataRow.Item("ACTIVITY IsTimeless") = cActivity.IsTimeless

        ' For timeless activities the end is OccurTime plus the duration minus one hour. Example:
        ' midnight with a one-day duration gives 23:00 the same day. StartTime and EndTime columns
        ' are written only in this branch.
        If cActivity.IsTimeless Then

          cDataRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime

          cDataRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)

          cDataRow.Item("ACTIVITY StartTime") = cActivity.OccurTime
          cDataRow.Item("ACTIVITY EndTime") = cActivity.OccurEndTime

          cDataRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
          ' Start and end times go through DateString.GetFormattedTime with HourFormat, then the
          ' activity's Duration text is appended in square brackets, e.g. "start - end
          ' [duration]".
          cDataRow.Item("ACTIVITY TimeAndDurationString") =
              DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " &
              DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
          cDataRow.Item("ACTIVITY TimeString") =
              DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " &
              DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)

        Else

          ' Timed activities keep the framework's own end time. The ListDisplay columns are
          ' written only in this branch, and StartTime/EndTime columns are left as they were.
          cDataRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime
          cDataRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
          cDataRow.Item("ACTIVITY ListDisplayOccurTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
          cDataRow.Item("ACTIVITY ListDisplayOccurEndTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)

          cDataRow.Item("ACTIVITY TimeAndDurationString") =
              DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " &
              DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"

          cDataRow.Item("ACTIVITY TimeString") =
              DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " &
              DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)

        End If

      Catch ex As Exception
        Throw New Exception("ACTIVITY Timeless-TimeString", ex)
      End Try

      Try
        cDataRow.Item("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
        cDataRow.Item("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
        cDataRow.Item("ACTIVITY OriginalTime") = cActivity.OriginalTime
        cDataRow.Item("ACTIVITY Priority") = cActivity.Priority.ToString()
        cDataRow.Item("ACTIVITY PriorityId") = cActivity.PriorityId
        cDataRow.Item("ACTIVITY PriorityName") = cActivity.PriorityName
        cDataRow.Item("ACTIVITY PrioritySortId") = cActivity.PrioritySortId
        cDataRow.Item("ACTIVITY RecurDay") = cActivity.RecurDay
        cDataRow.Item("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString()
        cDataRow.Item("ACTIVITY RecurEndDate") = cActivity.RecurEndDate
        cDataRow.Item("ACTIVITY RecurFreq") = cActivity.RecurFreq

        ' Overrides the IsRecurringEvent value written earlier: any nonzero RecurFreq marks the
        ' row as recurring, even if the activity flag was False.
        If Not cActivity.RecurFreq = 0 Then
          cDataRow.Item("ACTIVITY IsRecurringEvent") = True
        End If

        cDataRow.Item("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString()
        cDataRow.Item("ACTIVITY RecurMonth") = cActivity.RecurMonth
        cDataRow.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString()
        cDataRow.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

        ' Starts as UnAssignedResourceText, which remains when no resources are returned. The
        ' first resource replaces it and later ones are appended with a comma, e.g. two resources
        ' A and B give "A,B".
        Dim sResourceNames As String = UnAssignedResourceText

        ' Resources are read from the database on every call, so this runs once per populated row.
        For Each cActResource As Act.Framework.ActivityResources.ActivityResource In cActivity.GetActivityResourcesFromDB

          If sResourceNames = UnAssignedResourceText Then
            sResourceNames = cActResource.Name
          Else
            sResourceNames &= "," & cActResource.Name
          End If

        Next

        cDataRow.Item("ACTIVITY Resources") = sResourceNames

        cDataRow.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
        cDataRow.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
        cDataRow.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString()

        ' FirstDay with Monday makes week 1 the Monday-started week that contains January 1. If
        ' January 1 is a Sunday, the following Monday starts week 2.
        Dim cGreg As System.Globalization.Calendar = New System.Globalization.GregorianCalendar
        cDataRow.Item("ACTIVITY StartTimeWeek") = cGreg.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
        cDataRow.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

        cDataRow.Item("ACTIVITY Type") = cActivity.Type.ToString()
        cDataRow.Item("ACTIVITY TypeId") = cActivity.TypeId

        cDataRow.Item("ACTIVITY TypeImage") = cActivity.TypeImage.ToString()
        cDataRow.Item("ACTIVITY TypeName") = cActivity.TypeName
        cDataRow.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
      Catch ex As Exception
        Throw New Exception("ACTIVITY MasterActivityId-UseAllDayBanner", ex)
      End Try

      ' Private fields are shown by default and hidden only when the activity is private and the
      ' logged user is not its organizer. An exception while reading those flags is swallowed,
      ' leaving them shown.
      Dim lDisplayPrivateFields As Boolean = True

      Try

        Try

          If cActivity.IsPrivate = True Then
            If cActivity.IsLoggedUserOrganizer = False Then
              lDisplayPrivateFields = False
            End If
          End If

        Catch ex As Exception

        End Try

        ' When hidden, these columns are not written at all, so they keep their prior values:
        ' DBNull on a new row, or old data on a reused row. Each inner Try swallows errors, so a
        ' failure skips only the rest of its own group.
        If lDisplayPrivateFields = True Then
          Try
            cDataRow.Item("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            cDataRow.Item("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies

            cDataRow.Item("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups

          Catch ex As Exception

          End Try

          Try

            cDataRow.Item("ACTIVITY Regarding") = cActivity.Regarding

            cDataRow.Item("ACTIVITY Location") = cActivity.Location

            cDataRow.Item("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany

            cDataRow.Item("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail

            cDataRow.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone

            cDataRow.Item("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt

          Catch ex As Exception

          End Try

          Try
            ' Details text is converted by RTF.ConvertMEMOtoASC using the supplied RichTextBox.
            ' DetailsIcon is True only when the converted text is non-empty.
            Dim sDetails As String = cActivity.Details

            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFBox)
            cDataRow.Item("ACTIVITY Details") = sDetails

            If cDataRow.Item("ACTIVITY Details") = String.Empty Then
              cDataRow.Item("ACTIVITY DetailsIcon") = False
            Else
              cDataRow.Item("ACTIVITY DetailsIcon") = True
            End If

          Catch ex As Exception

          End Try

        End If
      Catch ex As Exception
        ' Because the inner handlers swallow their errors, this label appears only for failures
        ' outside them.
        Throw New Exception("ACTIVITY lDisplayPrivateFields", ex)
      End Try

      ' Commits the buffered edits. Reached only when every labelled group above succeeded.
      cDataRow.EndEdit()

      ' The result is always True; failure is reported only by exception, never by False.
      Return True

    Catch ex As Exception
      Throw New Exception(ex.Message, ex)
    End Try

  End Function


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' PopulateActivityRowSchedule
  ''' </summary>
  ''' <param name="sDataMembers"></param>
  ''' <param name="cRowSchedule"></param>
  ''' <param name="cActivity"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Shared Sub PopulateActivityRowSchedule(ByRef HostApplication As Act.UI.ActApplication,
                                                ByVal HostFramework As ActFramework,
                                                ByRef cRowSchedule As DataRow,
                                                ByVal cActivity As Activity,
                                                ByVal lShowActColorRules As Boolean,
                                                ByRef mGridex As Janus.Windows.GridEX.GridEX,
                                                ByVal sDataMembers As String,
                                                ByVal lPullContactFields As Boolean,
                                                ByVal sDividerCharacter As String,
                                                ByVal sContactsDisplayType As String,
                                                ByVal sContactsDisplayOrder As String,
                                                ByVal RTFBox As RichTextBox,
                                                ByVal HourFormat As Integer)

    ' A failure here is logged, not rethrown. EndEdit then commits whatever columns were written
    ' before the failure, so processing continues with a partly filled row.
    Try
      PopulateDataRowFromActivity(HostFramework, cRowSchedule, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
    Catch ex As Exception
      Gallanex.Common.Utilities.LogError.Write(ex, "PopulateActivityRowSchedule:PopulateDataRowFromActivity")
      cRowSchedule.EndEdit()
    End Try

    Try
      ' Contact columns are added only on request. A failure is rethrown with a label, which also
      ' skips the banner step below.
      If lPullContactFields Then PopulateDataRowFromActivityContacts(HostApplication, HostFramework, cRowSchedule, cActivity, mGridex, sDataMembers)
    Catch ex As Exception
      Throw New Exception("PopulateDataRowFromActivityContacts", ex)
    End Try

    Try

      ' A banner row is needed only for a timed activity with UseAllDayBanner whose span is under
      ' one whole day. Example: 09:00–17:00 gives Days 0 and adds a banner; 09:00 to 10:00 the
      ' next day gives Days 1 and adds none.
      If cActivity.UseAllDayBanner = True And cActivity.IsTimeless = False And (cActivity.OccurEndTime - cActivity.OccurTime).Days < 1 Then

        ' NewRow copies the table's schema but does not attach the row until Rows.Add. It is
        ' filled like the main row, then its flags are overwritten, because population sets
        ' IsBanner to False and IsTimeless from the activity.
        Dim cRowScheduleBanner As DataRow = cRowSchedule.Table.NewRow()

        PopulateDataRowFromActivity(HostFramework, cRowScheduleBanner, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)

        If lPullContactFields Then PopulateDataRowFromActivityContacts(HostApplication, HostFramework, cRowScheduleBanner, cActivity, mGridex, sDataMembers)

        cRowScheduleBanner.Item("ACTIVITY IsTimeless") = True
        cRowScheduleBanner.Item("ACTIVITY IsBanner") = True
        ' The banner row joins the same table as the main row, so one activity can produce two
        ' rows there.
        cRowSchedule.Table.Rows.Add(cRowScheduleBanner)

      End If

    Catch ex As Exception
      Throw New Exception("cActivity.UseAllDayBanner", ex)
    End Try

  End Sub


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' PopulateActivityRowScheduleFromTemplate
  ''' </summary>
  ''' <param name="cRowSchedule"></param>
  ''' <param name="cActivity"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Shared Sub PopulateActivityRowScheduleFromTemplate(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByRef cRowSchedule As DataRow, ByRef cActivity As ActivityTemplate, ByVal lShowActColorRules As Boolean, ByRef m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, ByVal sDividerCharacter As String, ByVal RTFBox As RichTextBox)

    ' Any failure propagates to the caller before EndEdit, leaving the row in edit mode. Unlike
    ' PopulateDataRowFromActivity, columns are not grouped under labels.
    Try
      cRowSchedule.BeginEdit()

      ' Contact display names are joined with ", " in the order the template lists them.
      Dim sNames As String = String.Empty

      'SCHEDULED WITH 
      For Each cActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
        If sNames = String.Empty Then
          sNames = cActContact.DisplayName
        Else
          sNames &= ", " & cActContact.DisplayName
        End If
      Next

      ' The divider is appended unless there is exactly one contact. Zero contacts give just the
      ' divider; contacts A and B give "A, B" followed by the divider.
      If cActivity.ActivityContacts.Count <> 1 Then
        sNames = sNames & sDividerCharacter
      End If

      ' For each template contact, the full contact is fetched by its key. Each qualifying grid
      ' column then receives that contact's field value.
      If lPullContactFields Then

        Dim lValue As String = String.Empty

        For Each cActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts

          Dim cContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, HostFramework, cActContact.Key.ToString, False)

          For Each cColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
            ' A substring test: any column whose DataMember occurs anywhere inside sDataMembers
            ' qualifies, including as part of a longer name.
            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then

              lValue = GetDataStringFromField(HostFramework, cContact, cColumn, cRowSchedule)

              ' Empty values are skipped. The first value fills a DBNull cell and later ones are
              ' appended with " ; ". Example: cities X then Y give "X ; Y". Errors such as a
              ' missing column are ignored.
              If (lValue <> String.Empty) Then
                Try
                  If cRowSchedule.Item(cColumn.DataMember) Is DBNull.Value Then
                    cRowSchedule.Item(cColumn.DataMember) = lValue
                  Else
                    cRowSchedule.Item(cColumn.DataMember) = cRowSchedule.Item(cColumn.DataMember) + " ; " + lValue
                  End If
                Catch ex As Exception

                End Try
              End If

            End If

          Next

        Next

      End If

      ' Only a subset of the activity columns is written here. Private-field hiding and the
      ' recurrence details are not applied to templates.
      cRowSchedule.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
      cRowSchedule.Item("ACTIVITY AccessorName") = cActivity.AccessorName
      cRowSchedule.Item("ACTIVITY ActivityId") = cActivity.ActivityId
      cRowSchedule.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString()
      cRowSchedule.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
      cRowSchedule.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue
      cRowSchedule.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb()
      cRowSchedule.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString()
      cRowSchedule.Item("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
      cRowSchedule.Item("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
      cRowSchedule.Item("ACTIVITY ContactCount") = cActivity.ContactCount
      cRowSchedule.Item("ACTIVITY Duration") = cActivity.Duration
      cRowSchedule.Item("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
      cRowSchedule.Item("ACTIVITY DurationValueHours") = cActivity.DurationValue / 10000000 / 60 / 60
      cRowSchedule.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
      cRowSchedule.Item("ACTIVITY EndTime") = cActivity.EndTime
      cRowSchedule.Item("ACTIVITY ExternalId") = cActivity.ExternalId
      cRowSchedule.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
      cRowSchedule.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString()
      cRowSchedule.Item("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
      cRowSchedule.Item("ACTIVITY IsEvent") = cActivity.IsEvent
      cRowSchedule.Item("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
      cRowSchedule.Item("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
      cRowSchedule.Item("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
      cRowSchedule.Item("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
      cRowSchedule.Item("ACTIVITY IsPrivate") = cActivity.IsPrivate
      cRowSchedule.Item("ACTIVITY LeadMinutes") = cActivity.LeadMinutes

      cRowSchedule.Item("ACTIVITY IsTimeless") = cActivity.IsTimeless

      ' Timeless templates are pinned to midnight with a 300-second span, so they end at 00:05
      ' that day. The activity version instead subtracts an hour from the full duration.
      If cActivity.IsTimeless Then

        cRowSchedule.Item("ACTIVITY OccurTime") = cActivity.OccurTime.Date
        cRowSchedule.Item("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)

      Else
        cRowSchedule.Item("ACTIVITY OccurTime") = cActivity.OccurTime
        cRowSchedule.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
      End If

      cRowSchedule.Item("ACTIVITY Location") = cActivity.Location
      cRowSchedule.Item("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
      cRowSchedule.Item("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
      cRowSchedule.Item("ACTIVITY OriginalTime") = cActivity.OriginalTime
      cRowSchedule.Item("ACTIVITY Priority") = cActivity.Priority.ToString()
      cRowSchedule.Item("ACTIVITY PriorityId") = cActivity.PriorityId
      cRowSchedule.Item("ACTIVITY PriorityName") = cActivity.PriorityName
      cRowSchedule.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString()
      cRowSchedule.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
      cRowSchedule.Item("ACTIVITY Regarding") = cActivity.Regarding
      cRowSchedule.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
      cRowSchedule.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
      ' Uses the name list built above rather than GetMultipleContactNames, so display type and
      ' order are not applied.
      cRowSchedule.Item("ACTIVITY ScheduledWith") = sNames
      cRowSchedule.Item("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
      cRowSchedule.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
      cRowSchedule.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString()
      cRowSchedule.Item("ACTIVITY StartTime") = cActivity.StartTime

      ' Same week rule as the activity version: Monday-started weeks, with week 1 holding January
      ' 1.
      Dim cGreg As System.Globalization.Calendar = New System.Globalization.GregorianCalendar
      cRowSchedule.Item("ACTIVITY StartTimeWeek") = cGreg.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
      cRowSchedule.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

      ' Times use the culture's short time format without HourFormat, and the duration is labelled
      ' "  Duration: " instead of the square brackets used for activities.
      cRowSchedule.Item("ACTIVITY TimeAndDurationString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString & "  Duration: " & cActivity.Duration
      cRowSchedule.Item("ACTIVITY TimeString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString

      cRowSchedule.Item("ACTIVITY Type") = cActivity.Type.ToString()
      cRowSchedule.Item("ACTIVITY TypeId") = cActivity.TypeId
      cRowSchedule.Item("ACTIVITY TypeName") = cActivity.TypeName
      cRowSchedule.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

      Try

        ' Same RTF conversion and DetailsIcon rule as for activities: the icon is True only when
        ' the converted text is non-empty.
        Dim sDetails As String = cActivity.Details

        sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFBox)
        cRowSchedule.Item("ACTIVITY Details") = sDetails

        If cRowSchedule.Item("ACTIVITY Details") = String.Empty Then
          cRowSchedule.Item("ACTIVITY DetailsIcon") = False
        Else
          cRowSchedule.Item("ACTIVITY DetailsIcon") = True
        End If

      Catch ex As Exception

        'This may fail if the column is not available from the dataview.
        'Thus, do not MsgBox or record.

      End Try

      ' Reached only when every write above succeeded; this commits the buffered edits.
      cRowSchedule.EndEdit()

    Catch ex As Exception
      Throw ex
    End Try

  End Sub


#End Region

End Class
