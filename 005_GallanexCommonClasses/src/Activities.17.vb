' Turns one named field of an ACT activity, or of the records and custom entities tied to it, into
' display text, and returns String.Empty whenever the field is unknown, hidden, empty or its
' lookup fails. GetValue picks a source from the upper-case prefix of the field name. ACTIVITY
' reads the activity itself, and TOOLKITEXTENDED_ACTV reads an extended custom entity loaded
' through the relation manager. CONTACT, COMPANY, GROUP and OPPORTUNITY read field descriptors
' over lists the caller has already gathered, and the project entity's upper-case name reads a
' single project sub-entity. Memo text stored as RTF, HTML or span markup goes through the RTF
' helpers, which use the supplied RichTextBox for RTF, and private activities hide names and
' content from users who did not organize them.
Imports System.Windows.Forms
Imports System.Resources

Imports Act
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Objects
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Communications
Imports Act.Framework.Entities
Imports Act.Framework.Activities
Imports Act.Framework.Activities.Serializers
Imports Act.Framework.ActivityResources
Imports Act.Framework.Events
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.UI.Controls
Imports Act.UI.Documents.RichText

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views

Partial Public Class Activities

#Region " Static Methods "

#Region " GetText "

  ''' <summary>
  ''' Each call resolves one column. The caller passes the activity's contact, company, group and
  ''' opportunity lists and its project sub-entity, so repeated calls for the same activity reuse
  ''' them. The three entity managers may be Nothing: without the extended or relation manager the
  ''' TOOLKITEXTENDED_ACTV prefix yields an empty string, and without the project manager the alias
  ''' keeps its initial literal. HourFormat is passed unchanged to DateString.GetFormattedTime for
  ''' every formatted time.
  ''' </summary>
  Public Shared Function GetValue(ByRef HostApplication As ActApplication, HostFramework As ActFramework, EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             FieldName As String, Activity As Activity, DividerCharacter As String, ContactsDisplayType As String, ContactsDisplayOrder As String, RTFTextbox As RichTextBox,
                                             HourFormat As Integer, ActivityContactList As Act.Framework.Contacts.ContactList, ActivityCompanyList As Act.Framework.Companies.CompanyList, ActivityGroupList As Act.Framework.Groups.GroupList, ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, ActivityProjectSubEntity As CustomSubEntityGallanex) As String

    Try

      ' Initial alias used when no project manager is given; the last branch then matches only
      ' field names beginning with this literal text.
      Dim actvAlias As String = "abcdefghijlk"

      If EntityManagerProject IsNot Nothing Then
        ' The alias is the entity name in upper case plus one space, so it has the same shape as
        ' prefixes such as "CONTACT ". Because it is tested after all of them, an entity whose
        ' name equals one of those prefixes would be caught by the earlier branch first.
        actvAlias = EntityManagerProject.ManagedEntity.Name.ToUpper & " "
      End If

      ' Prefixes are tested on the upper-cased name, but the Select Case below compares FieldName
      ' itself, not its upper-case form.
      If FieldName.ToUpper.StartsWith("ACTIVITY ") Then
        Select Case FieldName
          ' ScheduledWith is blanked for a private activity unless the logged-in user organized
          ' it, the same rule the blShow check applies further down. Otherwise the names come from
          ' GetMultipleContactNames, using the divider and the display type and order.
          Case "ACTIVITY ScheduledWith" : If Activity.IsPrivate AndAlso Not Activity.IsLoggedUserOrganizer Then Return String.Empty Else Return GetMultipleContactNames(HostFramework, Activity, DividerCharacter, ContactsDisplayType, ContactsDisplayOrder)
          Case "ACTIVITY AccessorActivityId" : Return Activity.AccessorActivityId.ToString
          Case "ACTIVITY AccessorId" : Return Activity.AccessorId.ToString
          Case "ACTIVITY AccessorName" : Return Activity.AccessorName.ToString
          Case "ACTIVITY ActivityId" : Return Activity.ActivityId.ToString
          Case "ACTIVITY ActivitySeriesAppliedId" : Return Activity.ActivitySeriesAppliedId.ToString
          Case "ACTIVITY ActivityTimeZone" : Return Activity.ActivityTimeZone.ToString
          Case "ACTIVITY AlarmDue" : Return Activity.AlarmDue.ToString
          Case "ACTIVITY BannerColor" : Return Activity.BannerColor.ToString
          Case "ACTIVITY CalendarAccessLevel" : Return Activity.CalendarAccessLevel.ToString
          Case "ACTIVITY CreateDate" : Return Activity.CreateDate.ToString
          Case "ACTIVITY CreateUserId" : Return Activity.CreateUserId.ToString
          Case "ACTIVITY ContactCount" : Return Activity.ContactCount.ToString
          Case "ACTIVITY Duration" : Return Activity.Duration.ToString
          Case "ACTIVITY DurationValue" : Return Activity.DurationValue.ToString
          ' DurationValueHours returns the same DurationValue text as the case above it.
          Case "ACTIVITY DurationValueHours" : Return Activity.DurationValue.ToString
          Case "ACTIVITY DurationDaysUp" : Return Activity.DurationDaysUp.ToString
          Case "ACTIVITY EditDate" : Return Activity.EditDate.ToString
          Case "ACTIVITY EventName" : Return Activity.EventName.ToString
          Case "ACTIVITY ExternalId" : Return Activity.ExternalId.ToString
          Case "ACTIVITY HasAttachment" : Return Activity.HasAttachment.ToString
          Case "ACTIVITY InvitationStatus" : Return Activity.InvitationStatus.ToString
          Case "ACTIVITY IsAlarmCleared" : Return Activity.IsAlarmCleared.ToString
          Case "ACTIVITY IsAlarmed" : Return Activity.IsAlarmed.ToString
          Case "ACTIVITY IsCleared" : Return Activity.IsCleared.ToString
          Case "ACTIVITY IsEvent" : Return Activity.IsEvent.ToString
          Case "ACTIVITY IsFirstOccurrence" : Return Activity.IsFirstOccurrence.ToString
          Case "ACTIVITY IsInvitationAcknowledged" : Return Activity.IsInvitationAcknowledged.ToString
          Case "ACTIVITY IsLoggedUserOnlyParticipant" : Return Activity.IsLoggedUserOnlyParticipant.ToString
          Case "ACTIVITY IsLoggedUserOrganizer" : Return Activity.IsLoggedUserOrganizer.ToString
          Case "ACTIVITY IsLoggedUsersInstance" : Return Activity.IsLoggedUsersInstance.ToString
          Case "ACTIVITY IsOrganizersInstance" : Return Activity.IsOrganizersInstance.ToString
          Case "ACTIVITY IsPrivate" : Return Activity.IsPrivate.ToString
          Case "ACTIVITY IsRecurEndless" : Return Activity.IsRecurEndless.ToString
          Case "ACTIVITY IsRecurringEvent" : Return Activity.IsRecurringEvent.ToString
          Case "ACTIVITY LeadMinutes" : Return Activity.LeadMinutes.ToString
          Case "ACTIVITY IsTimeless" : Return Activity.IsTimeless.ToString
          Case "ACTIVITY MasterActivityId" : Return Activity.MasterActivityId.ToString
          Case "ACTIVITY OrganizeUserId" : Return Activity.OrganizeUserId.ToString
          Case "ACTIVITY OriginalTime" : Return Activity.OriginalTime.ToString
          Case "ACTIVITY Priority" : Return Activity.Priority.ToString
          Case "ACTIVITY PriorityId" : Return Activity.PriorityId.ToString
          Case "ACTIVITY PriorityName" : Return Activity.PriorityName.ToString
          Case "ACTIVITY PrioritySortId" : Return Activity.PrioritySortId.ToString
          Case "ACTIVITY RecurDay" : Return Activity.RecurDay.ToString
          Case "ACTIVITY RecurDayType" : Return Activity.RecurDayType.ToString
          Case "ACTIVITY RecurEndDate" : Return Activity.RecurEndDate.ToString
          Case "ACTIVITY RecurFreq" : Return Activity.RecurFreq.ToString
          Case "ACTIVITY RecurModifier" : Return Activity.RecurModifier.ToString
          Case "ACTIVITY RecurMonth" : Return Activity.RecurMonth.ToString
          Case "ACTIVITY RecurPeriod" : Return Activity.RecurPeriod.ToString
          Case "ACTIVITY RecurSourceActivityId" : Return Activity.RecurSourceActivityId.ToString
          ' Names are read from the database on each call. s starts as UnAssignedResourceText, the
          ' first resource replaces it, and later ones are appended after a comma with no space.
          ' Resources "Room A" and "Projector" give "Room A,Projector", and an activity with none
          ' gives UnAssignedResourceText.
          Case "ACTIVITY Resources"
            Dim s As String = UnAssignedResourceText
            For Each resource As ActivityResource In Activity.GetActivityResourcesFromDB
              If s = UnAssignedResourceText Then
                s = resource.Name
              Else
                s = s & "," & resource.Name
              End If
            Next
            Return s
          Case "ACTIVITY ScheduledBy" : Return Activity.ScheduledBy.ToString
          Case "ACTIVITY ScheduledFor" : Return Activity.ScheduledFor.ToString
          Case "ACTIVITY SourceId" : Return Activity.SourceId.ToString
          ' Only the short time-of-day text is formatted, so the date part of StartTime is
          ' dropped.
          Case "ACTIVITY StartTime" : Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
          Case "ACTIVITY StartTimeWeek"
            Dim thisCal As System.Globalization.Calendar = New System.Globalization.GregorianCalendar
            ' Week numbers use the Gregorian calendar with Monday as first weekday and the
            ' FirstDay rule, so week 1 starts on 1 January and ends on the first Sunday. If 1
            ' January is a Wednesday, Monday 6 January is already week 2. The Integer comes back
            ' as text by implicit conversion, and OccurTime is used rather than StartTime.
            Return thisCal.GetWeekOfYear(Activity.OccurTime, System.Globalization.CalendarWeekRule.FirstDay, System.DayOfWeek.Monday)
          Case "ACTIVITY StartTimeMonth"
            ' Month of OccurTime as a number from 1 to 12, converted implicitly to text.
            Return Activity.OccurTime.Month
          Case "ACTIVITY Type" : Return Activity.Type.ToString
          Case "ACTIVITY TypeId" : Return Activity.TypeId.ToString
          Case "ACTIVITY TypeImage" : Return Activity.TypeImage.ToString
          Case "ACTIVITY TypeName" : Return Activity.TypeName.ToString
          Case "ACTIVITY UseAllDayBanner" : Return Activity.UseAllDayBanner.ToString

          ' Names not listed above land here. The time fields are tried first, then the
          ' privacy-filtered fields, and a name matching neither ends at the final String.Empty.
          Case Else
            ' For a timeless activity the ListDisplay cases return the Timeless label; the
            ' non-timeless branch formats the times.
            If Activity.IsTimeless Then
              Select Case FieldName
                Case "ACTIVITY OccurTime" : Return Activity.OccurTime.ToString
                Case "ACTIVITY OccurEndTime" : Return Activity.OccurEndTime.ToString
                Case "ACTIVITY EndTime" : Return Activity.EndTime.ToString
                Case "ACTIVITY ListDisplayOccurTime", "ACTIVITY ListDisplayOccurEndTime" : Return "Timeless"
                Case "ACTIVITY StartTime" : Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                Case "ACTIVITY TimeAndDurationString"
                  ' The result has the form "start - end [duration]", with both times formatted
                  ' from their short time text.
                  Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat) & " [" & Activity.Duration & "]"
                Case "ACTIVITY TimeString"
                  Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
              End Select
            Else
              Select Case FieldName
                Case "ACTIVITY OccurTime" : Return Activity.OccurTime.ToString
                Case "ACTIVITY OccurEndTime" : Return Activity.OccurEndTime.ToString
                Case "ACTIVITY EndTime" : Return Activity.EndTime.ToString
                Case "ACTIVITY ListDisplayOccurTime"
                  If Activity.IsTimeless Then Return "Timeless"
                  ' ListDisplayOccurTime goes to GetFormattedTime as it is, unlike the StartTime
                  ' cases, which first take ToShortTimeString.
                  Return DateString.GetFormattedTime(Activity.ListDisplayOccurTime, HourFormat)
                Case "ACTIVITY ListDisplayOccurEndTime"
                  If Activity.IsTimeless Then Return "Timeless"
                  Return DateString.GetFormattedTime(Activity.ListDisplayOccurEndTime, HourFormat)
                Case "ACTIVITY TimeAndDurationString"
                  Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat) & " [" & Activity.Duration & "]"
                Case "ACTIVITY TimeString"
                  Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
              End Select
            End If

            ' blShow is False only for a private activity that the logged-in user did not
            ' organize. In that case every field in the next block skips its Return, and the
            ' method ends with String.Empty. The time fields above are still shown for such
            ' activities.
            Dim blShow As Boolean = True
            If Activity.IsPrivate Then
              If Not Activity.IsLoggedUserOrganizer Then
                blShow = False
              End If
            End If

            If blShow Then
              Select Case FieldName
                Case "ACTIVITY AssociatedWith" : Return Activity.AssociatedWith.ToString
                Case "ACTIVITY CurrentStateCompanies"
                  ' CurrentStateCompanies and CurrentStateGroups are returned through their own
                  ' ToString text.
                  Return Activity.CurrentStateCompanies.ToString()
                Case "ACTIVITY CurrentStateGroups"
                  Return Activity.CurrentStateGroups.ToString()

                Case "ACTIVITY EmailBody"
                  ' Email subject and body always come back empty for activities.
                  Return String.Empty

                Case "ACTIVITY EmailSubject"
                  Return String.Empty

                Case "ACTIVITY Regarding"
                  ' Regarding and Location are returned as stored, without any markup conversion.
                  Return Activity.Regarding

                Case "ACTIVITY Location"
                  Return Activity.Location

                Case "ACTIVITY ScheduledWithCompany"
                  Return GetMultipleCompanyNames(HostFramework, Activity)

                Case "ACTIVITY ScheduledWithEmail"
                  Return GetMultipleContactEmail(HostFramework, Activity)

                Case "ACTIVITY ScheduledWithPhone"
                  ' Of these lookups, only the phone lookup takes HostApplication as well as
                  ' HostFramework.
                  Return GetMultipleContactPhone(HostApplication, HostFramework, Activity)

                Case "ACTIVITY ScheduledWithPhoneExt"
                  Return Activity.ScheduledWithPhoneExt

                Case "ACTIVITY Details"
                  Dim strDetails As String = Activity.Details
                  ' Markup is detected in a fixed order: an RTF header first, then an HTML
                  ' doctype, then a closing span tag anywhere in the text. Text matching none of
                  ' these is returned unchanged. The RichTextBox is passed only to the RTF
                  ' converter.
                  If strDetails.StartsWith("{\rtf") Then
                    strDetails = RTF.ConvertRTFtoTXT(strDetails, RTFTextbox)
                  ElseIf strDetails.StartsWith("<!DOCTYPE html") Then
                    strDetails = RTF.ConvertHTMLtoTXT(strDetails)
                  ElseIf strDetails.ToString.Contains("</span>") Then
                    strDetails = RTF.ConvertSpantoTXT(strDetails)
                  End If
                  Return strDetails

                Case "ACTIVITY DetailsIcon"
                  Try
                  Catch ex As Exception
                  End Try

              End Select
            End If

        End Select

      ElseIf FieldName.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV ") Then
        ' Both managers are required. Without either of them the branch is skipped and the method
        ' returns String.Empty.
        If (EntityManagerExtended IsNot Nothing And EntityManagerRelation IsNot Nothing) Then
          ' Loads the activity's extended entity from the database through the relation manager on
          ' every call. A Nothing result leaves the branch to the final String.Empty.
          Dim objCustomEntityExtended As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.DB, Activity, EntityManagerExtended, EntityManagerRelation)
          If objCustomEntityExtended IsNot Nothing Then
            For Each fd As CustomEntityFieldDescriptor In EntityManagerExtended.GetCustomEntityFieldDescriptors
              ' The field part of the name is matched case-insensitively against each descriptor's
              ' display name, so "TOOLKITEXTENDED_ACTV Budget" matches a descriptor displayed as
              ' "budget". A Nothing value skips to the next descriptor instead of returning.
              If Not FieldName.ToUpper = "TOOLKITEXTENDED_ACTV " & fd.DisplayName.ToUpper Then Continue For
              If fd.GetValue(objCustomEntityExtended) Is Nothing Then Continue For
              ' An exception while reading or converting is swallowed, and the loop moves on to
              ' the remaining descriptors.
              Try
                ' Memo values get the same RTF, HTML and span conversion as activity details;
                ' other types return the descriptor value as it is.
                If fd.ACTFieldType = FieldDataType.Memo Then
                  Dim TempValue As String = fd.GetValue(objCustomEntityExtended)
                  If TempValue.StartsWith("{\rtf") Then
                    TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                  ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                    TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                  ElseIf TempValue.ToString.Contains("</span>") Then
                    TempValue = RTF.ConvertSpantoTXT(TempValue)
                  End If
                  Return TempValue
                Else
                  Return fd.GetValue(objCustomEntityExtended)
                End If
              Catch ex As Exception
              End Try
            Next
          End If
        End If

      ElseIf FieldName.ToUpper.StartsWith("CONTACT ") Then

        '** Contact.
        Try
          Dim fd As ContactFieldDescriptor = Nothing
          ' Unlike the other record branches, the full name is passed to the lookup, including the
          ' CONTACT prefix.
          fd = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
          ' A missing descriptor, like an image field below, returns nothing here, so the method
          ' ends at the final String.Empty.
          If fd Is Nothing Then
          Else
            Select Case fd.ACTFieldType
              Case FieldDataType.Image
              Case FieldDataType.Memo
                Dim TempValue As String = String.Empty
                ' If the memo loop throws, the empty Catch lets control leave the Select, and the
                ' method returns String.Empty.
                Try
                  ' TempValue is overwritten by each contact whose value is not Nothing, so the
                  ' last such contact wins. Contacts holding "a", Nothing and "b" give the
                  ' converted "b", while Nothing on the last contact keeps the earlier value. An
                  ' empty list gives an empty string.
                  For Each cnt As Act.Framework.Contacts.Contact In ActivityContactList
                    If fd.GetValue(cnt) IsNot Nothing Then
                      TempValue = fd.GetValue(cnt)
                      If TempValue.StartsWith("{\rtf") Then
                        TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                      ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                        TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                      ElseIf TempValue.ToString.Contains("</span>") Then
                        TempValue = RTF.ConvertSpantoTXT(TempValue)
                      End If
                      '** Result = TempValue For record1/contact1. 
                    End If
                  Next
                  Return TempValue '** Result From Last (Only) Record!!!
                Catch ex As Exception
                End Try
              Case Else
                Dim strResult As String = String.Empty
                Try
                  For Each cnt As Act.Framework.Contacts.Contact In ActivityContactList
                    If fd.GetValue(cnt) IsNot Nothing Then
                      ' Values are joined with ", ", and a Nothing value adds an empty piece. The
                      ' separator is added only once strResult is non-empty, so leading empty
                      ' pieces vanish. Values Nothing, "Bo", Nothing, "Cy" give "Bo, , Cy", and
                      ' "Bo" followed by Nothing gives "Bo, ".
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + fd.GetValue(cnt).ToString()
                    Else
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + String.Empty
                    End If
                  Next
                Catch ex As Exception
                  ' Here a read failure discards the partial result. The company, group and
                  ' opportunity branches differ: their empty Catch keeps whatever was joined so
                  ' far.
                  LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                  strResult = String.Empty
                End Try
                ' This return sits outside the inner Try. If reading one record throws, the error
                ' is logged and the result is empty.
                Return strResult
            End Select
          End If
        Catch ex As Exception
          ' Only failures outside the inner Try blocks reach this log, such as a failure in the
          ' descriptor lookup; the method then returns String.Empty.
          LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
        End Try

      ElseIf FieldName.ToUpper.StartsWith("COMPANY ") Then

        '** Contact's Company.
        Try
          Dim fd As CompanyFieldDescriptor = Nothing
          ' Replace removes every occurrence of the upper-case prefix text, not only the leading
          ' one, and it is case-sensitive. The display-name lookup is tried first, and the ANY
          ' lookup runs only when it finds nothing.
          fd = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("COMPANY ", ""))
          If fd Is Nothing Then
            fd = Companies.GetCompanyFieldDescriptorByANY(FieldName.Replace("COMPANY ", ""), HostFramework)
          End If
          If fd Is Nothing Then
          Else
            Select Case fd.ACTFieldType
              Case FieldDataType.Image
              Case FieldDataType.Memo
                Dim TempValue As String = String.Empty
                Try
                  ' Same rule as the contact memo case: the last company with a non-Nothing value
                  ' wins, and an empty list gives an empty string.
                  For Each call_co As Act.Framework.Companies.Company In ActivityCompanyList
                    If fd.GetValue(call_co) IsNot Nothing Then
                      TempValue = fd.GetValue(call_co)
                      If TempValue.StartsWith("{\rtf") Then
                        TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                      ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                        TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                      ElseIf TempValue.ToString.Contains("</span>") Then
                        TempValue = RTF.ConvertSpantoTXT(TempValue)
                      End If
                      '** 'Result' = TempValue For record1/CompanyName1. 
                    End If
                  Next
                  Return TempValue '** Result From Last (Only) Record!!!
                Catch ex As Exception
                End Try
              Case Else
                Dim strResult As String = String.Empty
                Try
                  For Each call_co As Act.Framework.Companies.Company In ActivityCompanyList
                    ' Joining follows the contact case, so companies with North, Nothing and South
                    ' give "North, , South".
                    If Not fd.GetValue(call_co) = Nothing Then
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + fd.GetValue(call_co).ToString()
                    Else
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + String.Empty
                    End If
                  Next
                Catch ex As Exception
                End Try
                ' A failure inside the loop is swallowed without logging, so the partial string
                ' built up to that record is returned.
                Return strResult
            End Select
          End If
        Catch ex As Exception
          ' Only failures outside the inner Try blocks reach this log, for example in either
          ' descriptor lookup.
          LogError.Write(ex, "GetGridexColumnText:Visible:COMPANY")
        End Try

      ElseIf FieldName.ToUpper.StartsWith("GROUP ") Then

        '** Contact's Group.
        Try
          Dim fd As GroupFieldDescriptor = Nothing
          ' Groups are looked up by display name only, with no second lookup when it fails.
          fd = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("GROUP ", ""))
          If fd Is Nothing Then
          Else
            Select Case fd.ACTFieldType
              Case FieldDataType.Image
              Case FieldDataType.Memo
                Dim TempValue As String = String.Empty
                Try
                  ' The last group with a non-Nothing value wins, as for contacts.
                  For Each call_gr As Act.Framework.Groups.Group In ActivityGroupList
                    If fd.GetValue(call_gr) IsNot Nothing Then
                      TempValue = fd.GetValue(call_gr)
                      If TempValue.StartsWith("{\rtf") Then
                        TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                      ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                        TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                      ElseIf TempValue.ToString.Contains("</span>") Then
                        TempValue = RTF.ConvertSpantoTXT(TempValue)
                      End If
                    End If
                  Next
                  Return TempValue '** Result From Last (Only) Record!!!
                Catch ex As Exception
                End Try
              Case Else
                Dim strResult As String = String.Empty
                Try
                  For Each call_gr As Act.Framework.Groups.Group In ActivityGroupList
                    If Not fd.GetValue(call_gr) = Nothing Then
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + fd.GetValue(call_gr).ToString()
                    Else
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + String.Empty
                    End If
                  Next
                Catch ex As Exception
                End Try
                ' Joined as for companies; a failing record ends the loop and the partial text is
                ' kept.
                Return strResult
            End Select
          End If
        Catch ex As Exception
          LogError.Write(ex, "GetGridexColumnText:Visible:GROUP")
        End Try

      ElseIf FieldName.ToUpper.StartsWith("OPPORTUNITY ") Then

        '** Contact's Opportunity.
        Try
          Dim fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
          ' Opportunities use a mutable-entity descriptor, found from the name with the prefix
          ' removed.
          fd = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName.Replace("OPPORTUNITY ", ""))

          If fd Is Nothing Then
          Else
            Select Case fd.ACTFieldType
              Case FieldDataType.Image
              Case FieldDataType.Memo
                Dim TempValue As String = String.Empty
                Try
                  ' The last opportunity with a non-Nothing value wins, and an empty list gives an
                  ' empty string.
                  For Each call_op As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                    If fd.GetValue(call_op) IsNot Nothing Then
                      TempValue = fd.GetValue(call_op)
                      If TempValue.StartsWith("{\rtf") Then
                        TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                      ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                        TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                      ElseIf TempValue.ToString.Contains("</span>") Then
                        TempValue = RTF.ConvertSpantoTXT(TempValue)
                      End If
                    End If
                  Next
                  Return TempValue '** Result From Last (Only) Record!!!
                Catch ex As Exception
                End Try
              Case Else
                Dim strResult As String = String.Empty
                Try
                  For Each call_op As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                    If Not fd.GetValue(call_op) = Nothing Then
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + fd.GetValue(call_op).ToString()
                    Else
                      strResult = IIf(strResult = String.Empty, "", strResult & ", ") + String.Empty
                    End If
                  Next
                Catch ex As Exception
                End Try
                ' Joined as for companies, so a failing record keeps the partial text without
                ' logging.
                Return strResult
            End Select
          End If
        Catch ex As Exception
          LogError.Write(ex, "GetGridexColumnText:Visible:OPPORTUNITY")
        End Try

      ElseIf FieldName.ToUpper.StartsWith(actvAlias) Then
        Try
          ' The alias is everything after the entity name prefix and its space. For example,
          ' "PROJECT Budget Code" gives "Budget Code".
          Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FieldName.Substring(actvAlias.Length), EntityManagerProject)
          ' A Nothing descriptor, an image field or a swallowed read error all end at the final
          ' String.Empty.
          If fd IsNot Nothing Then
            Select Case fd.ACTFieldType
              Case FieldDataType.Image
              Case FieldDataType.Memo
                Dim TempValue As String = String.Empty
                Try
                  ' There is one project sub-entity rather than a list, so its single value is
                  ' converted and returned.
                  If fd.GetValue(ActivityProjectSubEntity) IsNot Nothing Then
                    TempValue = fd.GetValue(ActivityProjectSubEntity)
                    If TempValue.StartsWith("{\rtf") Then
                      TempValue = RTF.ConvertRTFtoTXT(TempValue, RTFTextbox)
                    ElseIf TempValue.StartsWith("<!DOCTYPE html") Then
                      TempValue = RTF.ConvertHTMLtoTXT(TempValue)
                    ElseIf TempValue.ToString.Contains("</span>") Then
                      TempValue = RTF.ConvertSpantoTXT(TempValue)
                    End If
                  End If
                  Return TempValue
                Catch ex As Exception
                End Try
              Case Else
                Dim strResult As String = String.Empty
                Try
                  If Not fd.GetValue(ActivityProjectSubEntity) = Nothing Then
                    ' strResult is still empty at this point, so IIf adds no separator and the
                    ' result is just the value's text.
                    strResult = IIf(strResult = String.Empty, "", strResult & ", ") + fd.GetValue(ActivityProjectSubEntity).ToString()
                  Else
                    strResult = IIf(strResult = String.Empty, "", strResult & ", ") + String.Empty
                  End If
                Catch ex As Exception
                End Try
                Return strResult
            End Select
          End If
        Catch ex As Exception
          ' Logged only for failures outside the inner Try blocks, such as the alias lookup.
          LogError.Write(ex, "GetGridexColumnText:Visible:ENTITY:UnBound")
        End Try

      Else
      End If

    Catch ex As Exception
      ' Any error not caught nearer is logged together with the requested field name, and the
      ' method still returns an empty string.
      LogError.Write(ex, "GetGridexColumnText:FieldName = " & FieldName)
    End Try

    ' Reached whenever no branch returned a value: unknown prefixes, unmatched field names, hidden
    ' private fields, image fields and swallowed errors.
    Return String.Empty
  End Function

#End Region

#End Region

End Class
