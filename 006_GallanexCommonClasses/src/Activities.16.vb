' Turns one named display column into the text shown for one activity, picking a source by the
' upper-cased prefix of the field name. The prefixes are the activity's own properties, an
' extended activity record, the activity's contacts, companies, groups or opportunities, or a
' project sub-entity named by the project manager. The caller supplies the activity, the
' already-loaded related lists and the entity managers, and the method only reads them. Memo
' values are turned into plain text through the given RichTextBox, and multi-record values are
' joined with ", ". Any field, prefix or failure that yields no value ends as an empty string.
#If UseExtendedEntity Then
Imports System
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.GridEx.GridExMgmt
Imports Gallanex.Common.Data.CompanyDataLayer
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Components
Imports System.Globalization
Imports Act.Framework.ActivityCustomView
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.UDFDisplayManager
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Views

Partial Public Class Activities

    ''' <summary>
    ''' gets the value to display based on the field and given activity item
    ''' </summary>
    ''' <param name="HostApplication">The host application.</param>
    ''' <param name="EntityManagerExtended">The odd entity manager extended.</param>
    ''' <param name="EntityManagerRelation">The odd entity manager relation.</param>
    ''' <param name="FieldName">Name of the field.</param>
    ''' <param name="Activity">The activity.</param>
    ''' <param name="DividerCharacter">The divider character.</param>
    ''' <param name="ContactsDisplayType">Type of the contacts display.</param>
    ''' <param name="ContactsDisplayOrder">The contacts display order.</param>
    ''' <param name="RTFTextbox">The RTF textbox control to parse to convert memo to ASCII.</param>
    ''' <param name="HourFormat">The hour format.</param>
    ''' <returns></returns>
    Public Overloads Shared Function GetValue(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal FieldName As String, ByVal Activity As Act.Framework.Activities.Activity, ByVal DividerCharacter As String, ByVal ContactsDisplayType As String, ByVal ContactsDisplayOrder As String, ByVal RTFTextbox As System.Windows.Forms.RichTextBox, ByVal HourFormat As Integer, ByVal ActivityContactList As Act.Framework.Contacts.ContactList, ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, ByVal ActivityGroupList As Act.Framework.Groups.GroupList, ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As String

        ' The whole lookup sits in one Try, so an error in any branch without its own handler is
        ' logged with the field name and the method still returns text instead of throwing to the
        ' grid code.
        Try

            ' Without a project manager, the prefix keeps this initial text. The field name is
            ' upper-cased before the last prefix test and this text is lower-case, so that branch
            ' does not match. With a manager, the prefix is the upper-cased entity name plus a
            ' space; an entity named "Project" gives "PROJECT ".
            Dim SubEntityApplicationName As String = "abcdefghijlk"
            If ((Not EntityManagerProject Is Nothing)) Then
                SubEntityApplicationName = EntityManagerProject.ManagedEntity.Name.ToUpper & " "
            End If

            ' Prefixes are tested in order, and the first match wins. A project entity whose
            ' upper-cased name is "ACTIVITY", "CONTACT", "COMPANY", "GROUP" or "OPPORTUNITY" is
            ' therefore always handled by the earlier branch and never reaches the sub-entity
            ' lookup.
            If (FieldName.ToUpper.StartsWith("ACTIVITY ")) Then
                ' Every field in this list except ScheduledWith is returned before the privacy check
                ' further down, so a private activity shows these values to all users. The prefix test above ignores
                ' case, but these cases match the exact mixed-case text, so a name that differs
                ' only in case matches nothing and ends as an empty string.
                Select Case FieldName
                    ' This is the only case in the first list that hides its value. It returns an
                    ' empty string when the activity is private and the logged-in user is not its
                    ' organizer.
                    Case "ACTIVITY ScheduledWith"
                        If Activity.IsPrivate AndAlso Not Activity.IsLoggedUserOrganizer Then
                            Return String.Empty
                        End If
                        ' Contact names come from a helper that gets the framework and the display
                        ' type and order settings. How the names are ordered and separated is
                        ' decided there.
                        Return GetMultipleContactNames(HostFramework, Activity, DividerCharacter, ContactsDisplayType, ContactsDisplayOrder)
                    Case "ACTIVITY AccessorActivityId"
                        Return Activity.AccessorActivityId.ToString
                    Case "ACTIVITY AccessorId"
                        Return Activity.AccessorId.ToString
                    Case "ACTIVITY AccessorName"
                        Return Activity.AccessorName.ToString
                    Case "ACTIVITY ActivityId"
                        Return Activity.ActivityId.ToString
                    Case "ACTIVITY ActivitySeriesAppliedId"
                        Return Activity.ActivitySeriesAppliedId.ToString
                    Case "ACTIVITY ActivityTimeZone"
                        Return Activity.ActivityTimeZone.ToString
                    Case "ACTIVITY AlarmDue"
                        Return Activity.AlarmDue.ToString
                    Case "ACTIVITY BannerColor"
                        Return Activity.BannerColor.ToString
                    Case "ACTIVITY CalendarAccessLevel"
                        Return Activity.CalendarAccessLevel.ToString
                    Case "ACTIVITY CreateDate"
                        Return Activity.CreateDate.ToString
                    Case "ACTIVITY CreateUserId"
                        Return Activity.CreateUserId.ToString
                    Case "ACTIVITY ContactCount"
                        Return Activity.ContactCount.ToString
                    Case "ACTIVITY Duration"
                        Return Activity.Duration.ToString
                    Case "ACTIVITY DurationValue"
                        Return Activity.DurationValue.ToString
                    Case "ACTIVITY DurationValueHours"
                        Return Activity.DurationValue.ToString
                    Case "ACTIVITY DurationDaysUp"
                        Return Activity.DurationDaysUp.ToString
                    Case "ACTIVITY EditDate"
                        Return Activity.EditDate.ToString
                    Case "ACTIVITY EventName"
                        Return Activity.EventName.ToString
                    Case "ACTIVITY ExternalId"
                        Return Activity.ExternalId.ToString
                    Case "ACTIVITY HasAttachment"
                        Return Activity.HasAttachment.ToString
                    Case "ACTIVITY InvitationStatus"
                        Return Activity.InvitationStatus.ToString
                    Case "ACTIVITY IsAlarmCleared"
                        Return Activity.IsAlarmCleared.ToString
                    Case "ACTIVITY IsAlarmed"
                        Return Activity.IsAlarmed.ToString
                    Case "ACTIVITY IsCleared"
                        Return Activity.IsCleared.ToString
                    Case "ACTIVITY IsEvent"
                        Return Activity.IsEvent.ToString
                    Case "ACTIVITY IsFirstOccurrence"
                        Return Activity.IsFirstOccurrence.ToString
                    Case "ACTIVITY IsInvitationAcknowledged"
                        Return Activity.IsInvitationAcknowledged.ToString
                    Case "ACTIVITY IsLoggedUserOnlyParticipant"
                        Return Activity.IsLoggedUserOnlyParticipant.ToString
                    Case "ACTIVITY IsLoggedUserOrganizer"
                        Return Activity.IsLoggedUserOrganizer.ToString
                    Case "ACTIVITY IsLoggedUsersInstance"
                        Return Activity.IsLoggedUsersInstance.ToString
                    Case "ACTIVITY IsOrganizersInstance"
                        Return Activity.IsOrganizersInstance.ToString
                    Case "ACTIVITY IsPrivate"
                        Return Activity.IsPrivate.ToString
                    Case "ACTIVITY IsRecurEndless"
                        Return Activity.IsRecurEndless.ToString
                    Case "ACTIVITY IsRecurringEvent"
                        Return Activity.IsRecurringEvent.ToString
                    Case "ACTIVITY LeadMinutes"
                        Return Activity.LeadMinutes.ToString
                    Case "ACTIVITY IsTimeless"
                        Return Activity.IsTimeless.ToString
                    Case "ACTIVITY MasterActivityId"
                        Return Activity.MasterActivityId.ToString
                    Case "ACTIVITY OrganizeUserId"
                        Return Activity.OrganizeUserId.ToString
                    Case "ACTIVITY OriginalTime"
                        Return Activity.OriginalTime.ToString
                    Case "ACTIVITY Priority"
                        Return Activity.Priority.ToString
                    Case "ACTIVITY PriorityId"
                        Return Activity.PriorityId.ToString
                    Case "ACTIVITY PriorityName"
                        Return Activity.PriorityName.ToString
                    Case "ACTIVITY PrioritySortId"
                        Return Activity.PrioritySortId.ToString
                    Case "ACTIVITY RecurDay"
                        Return Activity.RecurDay.ToString
                    Case "ACTIVITY RecurDayType"
                        Return Activity.RecurDayType.ToString
                    Case "ACTIVITY RecurEndDate"
                        Return Activity.RecurEndDate.ToString
                    Case "ACTIVITY RecurFreq"
                        Return Activity.RecurFreq.ToString
                    Case "ACTIVITY RecurModifier"
                        Return Activity.RecurModifier.ToString
                    Case "ACTIVITY RecurMonth"
                        Return Activity.RecurMonth.ToString
                    Case "ACTIVITY RecurPeriod"
                        Return Activity.RecurPeriod.ToString
                    Case "ACTIVITY RecurSourceActivityId"
                        Return Activity.RecurSourceActivityId.ToString
                    Case "ACTIVITY Resources"
                        ' The text starts as UnAssignedResourceText, so an activity with no
                        ' resources shows that text. The first resource replaces it, and each
                        ' later one is added after a comma with no space. For example, resources
                        ' "Room A" then "Projector" give "Room A,Projector".
                        Dim sResources As String = UnAssignedResourceText

                        '23-JAN-23: BREAK - object reference error
                        ' Issue: 1. Start a New Activity 2. Mark it for Follow up and Mark it for Phone Opportunity. 3. Add a Contact Name. Put in some details. 4. Now open it up and add the Custom Field of Resource. It gives object reference error
                        'solution: Replace for each loop: Activity.ActivityResources

                        For Each AR As ActivityResources.ActivityResource In Activity.GetActivityResourcesFromDB
                            ' The first resource is recognized by the text still equalling
                            ' UnAssignedResourceText. A resource whose name equals that text would
                            ' therefore be replaced by the next one instead of being kept in front
                            ' of it.
                            If sResources = UnAssignedResourceText Then
                                sResources = AR.Name
                            Else
                                sResources &= "," & AR.Name
                            End If
                        Next
                        Return sResources
                    Case "ACTIVITY ScheduledBy"
                        Return Activity.ScheduledBy.ToString
                    Case "ACTIVITY ScheduledFor"
                        Return Activity.ScheduledFor.ToString
                    Case "ACTIVITY SourceId"
                        Return Activity.SourceId.ToString
                    Case "ACTIVITY StartTime"
                        ' The start time is first turned into the short time string of the current
                        ' culture. It is then passed with HourFormat to GetFormattedTime, which
                        ' decides the 12- or 24-hour form.
                        Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                    Case "ACTIVITY StartTimeWeek"
                        ' GetWeekOfYear with CalendarWeekRule.FirstDay makes week 1 the week that
                        ' contains January 1. Weeks start on Monday. If January 1 is a Sunday, it
                        ' alone is week 1 and the next day starts week 2. The week comes from
                        ' OccurTime, not StartTime, and the Integer result becomes the returned
                        ' string by implicit conversion.
                        Dim WeekofYear As Calendar = New GregorianCalendar()
                        Return WeekofYear.GetWeekOfYear(Activity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                    Case "ACTIVITY StartTimeMonth"
                        ' Returns the month number of OccurTime, 1 to 12, converted to text. For
                        ' example, an occurrence in March gives "3".
                        Return Activity.OccurTime.Month
                    Case "ACTIVITY Type"
                        Return Activity.Type.ToString
                    Case "ACTIVITY TypeId"
                        Return Activity.TypeId.ToString
                    Case "ACTIVITY TypeImage"
                        Return Activity.TypeImage.ToString
                    Case "ACTIVITY TypeName"
                        Return Activity.TypeName.ToString
                    Case "ACTIVITY UseAllDayBanner"
                        Return Activity.UseAllDayBanner.ToString
                    ' Names not listed above land here. The time columns come first, split by
                    ' IsTimeless. Only names that match none of them go on to the privacy check
                    ' below.
                    Case Else
                        ' Only the time columns are split by whether the activity is timeless.
                        ' For a timeless activity, ListDisplayOccurTime and ListDisplayOccurEndTime
                        ' show the text Timeless.
                        If (Activity.IsTimeless) Then
                            Select Case FieldName
                                Case "ACTIVITY OccurTime"
                                    Return Activity.OccurTime.ToString
                                Case "ACTIVITY OccurEndTime"
                                    Return Activity.OccurEndTime.ToString
                                Case "ACTIVITY EndTime"
                                    Return Activity.EndTime.ToString
                                Case "ACTIVITY ListDisplayOccurTime"
                                    Return "Timeless"
                                Case "ACTIVITY ListDisplayOccurEndTime"
                                    Return "Timeless"
                                Case "ACTIVITY StartTime"
                                    Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                                Case "ACTIVITY TimeAndDurationString"
                                    ' Builds "start - end [duration]" from the formatted start and
                                    ' end times and the Duration text. With 12-hour settings this
                                    ' looks like "9:00 AM - 10:00 AM [" followed by the Duration
                                    ' text and "]".
                                    Return (DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)) & " - " & (DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)) & " [" & Activity.Duration & "]"
                                Case "ACTIVITY TimeString"
                                    ' Same as the string above but without the bracketed duration.
                                    Return (DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)) & " - " & (DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat))
                            End Select
                        Else
                            Select Case FieldName
                                Case "ACTIVITY OccurTime"
                                    Return Activity.OccurTime.ToString
                                Case "ACTIVITY OccurEndTime"
                                    Return Activity.OccurEndTime.ToString
                                Case "ACTIVITY EndTime"
                                    Return Activity.EndTime.ToString
                                Case "ACTIVITY ListDisplayOccurTime"
                                    If (Activity.IsTimeless) Then
                                        Return "Timeless"
                                    End If
                                    ' Unlike StartTime, the list display value is passed to
                                    ' GetFormattedTime as it is, without going through
                                    ' ToShortTimeString first.
                                    Return DateString.GetFormattedTime(Activity.ListDisplayOccurTime, HourFormat)
                                Case "ACTIVITY ListDisplayOccurEndTime"
                                    If (Activity.IsTimeless) Then
                                        Return "Timeless"
                                    End If
                                    Return DateString.GetFormattedTime(Activity.ListDisplayOccurEndTime, HourFormat)
                                Case "ACTIVITY TimeAndDurationString"
                                    Return (DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)) & " - " & (DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)) & " [" & Activity.Duration & "]"
                                Case "ACTIVITY TimeString"
                                    Return (DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)) & " - " & (DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat))
                            End Select
                        End If
                        ' Only field names that no earlier case returned reach this point. A
                        ' private activity whose organizer is not the logged-in user skips every
                        ' case below and ends as an empty string at the end of the method.
                        Dim bCanAccessData As Boolean = True
                        If Activity.IsPrivate Then
                            If Not Activity.IsLoggedUserOrganizer Then
                                bCanAccessData = False
                            End If
                        End If
                        If (bCanAccessData) Then
                            Select Case FieldName
                                Case "ACTIVITY AssociatedWith"
                                    Return Activity.AssociatedWith.ToString
                                Case "ACTIVITY CurrentStateCompanies"
                                    Return Activity.CurrentStateCompanies.ToString
                                Case "ACTIVITY CurrentStateGroups"
                                    Return Activity.CurrentStateGroups.ToString
                                ' The e-mail subject and body are always returned empty, even when
                                ' the user may access the data.
                                Case "ACTIVITY EmailBody"
                                    Return String.Empty
                                Case "ACTIVITY EmailSubject"
                                    Return String.Empty
                                Case "ACTIVITY Regarding"
                                    Return Activity.Regarding
                                Case "ACTIVITY Location"
                                    Return Activity.Location
                                Case "ACTIVITY ScheduledWithCompany"
                                    ' Company names, e-mail addresses and phone numbers of the
                                    ' scheduled-with contacts come from helper methods. The phone
                                    ' helper also gets the host application, while the other two
                                    ' get only the framework and activity.
                                    Return GetMultipleCompanyNames(HostFramework, Activity)
                                Case "ACTIVITY ScheduledWithEmail"
                                    Return GetMultipleContactEmail(HostFramework, Activity)
                                Case "ACTIVITY ScheduledWithPhone"
                                    Return GetMultipleContactPhone(HostApplication, HostFramework, Activity)
                                Case "ACTIVITY ScheduledWithPhoneExt"
                                    Return Activity.ScheduledWithPhoneExt
                                Case "ACTIVITY Details"
                                    Dim sDetails As String = Activity.Details
                                    ' The Details memo is turned into plain text through the
                                    ' caller's RichTextBox. The control must therefore exist and
                                    ' be usable on the calling thread.
                                    sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                    Return sDetails
                                Case "ACTIVITY DetailsIcon"
                                    Try
                                    Catch ex As Exception
                                    End Try
                            End Select
                        End If
                End Select

            ElseIf (FieldName.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV ")) Then
                ' Both the extended manager and the relation manager must be given. If either is
                ' Nothing, the branch does nothing and the result is an empty string.
                If ((Not EntityManagerExtended Is Nothing) And (Not EntityManagerRelation Is Nothing)) Then
                    ' Called in GetObject mode with both managers to get the extended record
                    ' linked to this activity. When it returns Nothing, no field is read.
                    Dim odd As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.GetObject, Activity, EntityManagerExtended, EntityManagerRelation)
                    If Not odd Is Nothing Then
                        For Each fld As CustomEntityFieldDescriptor In EntityManagerExtended.GetCustomEntityFieldDescriptors
                            ' The descriptor is matched by comparing the whole upper-cased field
                            ' name with the prefix plus the upper-cased display name. For example,
                            ' "toolkitextended_actv Budget" matches a field shown as "Budget".
                            If FieldName.ToUpper = "TOOLKITEXTENDED_ACTV " & fld.DisplayName.ToUpper Then
                                ' A matching field with a Nothing value returns nothing here. The
                                ' loop goes on, and the method ends with an empty string unless
                                ' another descriptor has the same display name.
                                If Not fld.GetValue(odd) Is Nothing Then
                                    Try
                                        ' Memo fields go through the RTF conversion. Any other
                                        ' type is returned by implicit conversion of the value to
                                        ' String.
                                        If fld.ACTFieldType = Database.FieldDataType.Memo Then
                                            Dim sDetails As String = fld.GetValue(odd)
                                            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                            Return sDetails
                                        End If
                                        ' If reading or converting throws, the error is swallowed
                                        ' without logging and the loop continues with the
                                        ' remaining descriptors.
                                        Return fld.GetValue(odd)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next
                    End If
                End If

            ElseIf (FieldName.ToUpper.StartsWith("CONTACT ")) Then
                Try
                    Dim fldContact As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                    ' Unlike the company, group and opportunity branches, the contact lookup is
                    ' given the full field name, prefix included.
                    fldContact = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
                    If (Not fldContact Is Nothing) Then
                        Select Case fldContact.ACTFieldType
                            ' ObjectList fields are left out. They fall through the Select and end
                            ' as an empty string.
                            Case Database.FieldDataType.ObjectList
                            ' For memo fields, each contact with a value overwrites the previous
                            ' result, so the last contact with a value wins. For example, notes
                            ' "x" then "y" give "y". If a read throws, the error is swallowed and
                            ' the method returns an empty string.
                            Case Database.FieldDataType.Memo
                                Dim sReturnContact As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Contacts.Contact In ActivityContactList
                                        If Not fldContact.GetValue(c) Is Nothing Then
                                            Dim sDetails As String = fldContact.GetValue(c)
                                            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                            sReturnContact = sDetails
                                        End If
                                    Next
                                    Return sReturnContact
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim sReturnContact As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Contacts.Contact In ActivityContactList
                                        ' The value is compared with Nothing using VB equality.
                                        ' For strings, an empty string counts as equal to Nothing,
                                        ' so an empty value takes the branch below.
                                        If Not fldContact.GetValue(c) = Nothing Then
                                            ' Values are joined with ", ". A null or empty value
                                            ' still adds a separator once the text is non-empty,
                                            ' but not at the start. For example, values "A", null,
                                            ' "C" give "A, , C", while null, "B" gives "B". If a
                                            ' read throws, the error is logged and the result is empty.
                                            sReturnContact = IIf(sReturnContact = String.Empty, "", sReturnContact & ", ") & CType(fldContact.GetValue(c), Object).ToString
                                        Else
                                            sReturnContact = IIf(sReturnContact = String.Empty, "", sReturnContact & ", ") & ""
                                        End If
                                    Next
                                Catch ex As Exception
                                    ' A failure while joining values is logged, and the partly
                                    ' built text is thrown away.
                                    LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                                    sReturnContact = String.Empty
                                End Try
                                Return sReturnContact
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                End Try

            ElseIf (FieldName.ToUpper.StartsWith("COMPANY ")) Then
                Try
                    Dim fldCompany As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                    ' String.Replace is case-sensitive and removes every occurrence. So "COMPANY
                    ' Company Name" looks up "Company Name", but a field name typed with a
                    ' lower-case prefix keeps that prefix in the lookup text. The display-name
                    ' lookup is tried first, and the broader lookup only when it finds nothing.
                    fldCompany = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("COMPANY ", ""))
                    If fldCompany Is Nothing Then
                        fldCompany = Companies.GetCompanyFieldDescriptorByANY(FieldName.Replace("COMPANY ", ""), HostFramework)
                    End If

                    If (Not fldCompany Is Nothing) Then
                        Select Case fldCompany.ACTFieldType
                            Case Database.FieldDataType.ObjectList
                            Case Database.FieldDataType.Memo
                                Dim sReturnCompany As String = String.Empty
                                Try
                                    ' As with contacts, each company with a memo value overwrites
                                    ' the result, so the last one wins.
                                    For Each c As Act.Framework.Companies.Company In ActivityCompanyList
                                        If Not fldCompany.GetValue(c) Is Nothing Then
                                            Dim sDetails As String = fldCompany.GetValue(c)
                                            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                            sReturnCompany = sDetails
                                        End If
                                    Next
                                    Return sReturnCompany
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim sReturnCompany As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Companies.Company In ActivityCompanyList
                                        ' Companies are joined with ", " in the same way as
                                        ' contacts. For example, "Acme", empty, "Beta" give "Acme,
                                        ' , Beta".
                                        If Not fldCompany.GetValue(c) = Nothing Then
                                            sReturnCompany = IIf(sReturnCompany = String.Empty, "", sReturnCompany & ", ") & CType(fldCompany.GetValue(c), Object).ToString
                                        Else
                                            sReturnCompany = IIf(sReturnCompany = String.Empty, "", sReturnCompany & ", ") & ""
                                        End If

                                    Next
                                Catch ex As Exception
                                End Try
                                ' A failure while joining is not logged here. Unlike the contact
                                ' branch, the text joined before the failure is returned.
                                Return sReturnCompany
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:COMPANY")
                End Try

            ElseIf (FieldName.ToUpper.StartsWith("GROUP ")) Then
                Try
                    Dim fldGroup As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                    ' Groups are looked up by display name only. A name that does not match
                    ' returns an empty string, because no second lookup is tried.
                    fldGroup = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("GROUP ", ""))
                    If (Not fldGroup Is Nothing) Then
                        Select Case fldGroup.ACTFieldType
                            Case Database.FieldDataType.ObjectList
                            Case Database.FieldDataType.Memo
                                Dim sReturnGroup As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Groups.Group In ActivityGroupList
                                        If Not fldGroup.GetValue(c) Is Nothing Then
                                            Dim sDetails As String = fldGroup.GetValue(c)
                                            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                            sReturnGroup = sDetails
                                        End If
                                    Next
                                    ' The last group with a memo value wins, as in the contact and
                                    ' company branches.
                                    Return sReturnGroup
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim sReturnGroup As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Groups.Group In ActivityGroupList
                                        If Not fldGroup.GetValue(c) = Nothing Then
                                            ' Group values are joined with ", ", and an empty or
                                            ' null value still adds a separator after the first
                                            ' entry.
                                            sReturnGroup = IIf(sReturnGroup = String.Empty, "", sReturnGroup & ", ") & CType(fldGroup.GetValue(c), Object).ToString
                                        Else
                                            sReturnGroup = IIf(sReturnGroup = String.Empty, "", sReturnGroup & ", ") & ""
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                ' A swallowed failure returns the group text joined before the
                                ' error.
                                Return sReturnGroup
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:GROUP")
                End Try

            ElseIf (FieldName.ToUpper.StartsWith("OPPORTUNITY ")) Then
                Try
                    Dim fldOpportunity As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    ' Opportunity fields are found through a mutable-entity descriptor. Its
                    ' GetValue is read from each opportunity in the given list.
                    fldOpportunity = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName.Replace("OPPORTUNITY ", ""))
                    If (Not fldOpportunity Is Nothing) Then
                        Select Case fldOpportunity.ACTFieldType
                            Case Database.FieldDataType.ObjectList
                            Case Database.FieldDataType.Memo
                                Dim sReturnOpportunity As String = String.Empty
                                Try
                                    For Each o As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                                        If Not fldOpportunity.GetValue(o) Is Nothing Then
                                            Dim sDetails As String = fldOpportunity.GetValue(o)
                                            sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                            ' The last opportunity with a memo value wins.
                                            sReturnOpportunity = sDetails
                                        End If
                                    Next
                                    Return sReturnOpportunity
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim sReturnOpportunity As String = String.Empty
                                Try
                                    For Each o As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                                        If Not fldOpportunity.GetValue(o) = Nothing Then
                                            ' Opportunity values are joined with ", " like the
                                            ' other related lists.
                                            sReturnOpportunity = IIf(sReturnOpportunity = String.Empty, "", sReturnOpportunity & ", ") & CType(fldOpportunity.GetValue(o), Object).ToString
                                        Else
                                            sReturnOpportunity = IIf(sReturnOpportunity = String.Empty, "", sReturnOpportunity & ", ") & ""
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                ' A swallowed failure returns the opportunity text joined before
                                ' the error.
                                Return sReturnOpportunity
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:OPPORTUNITY")
                End Try

            ElseIf (FieldName.ToUpper.StartsWith(SubEntityApplicationName)) Then
                Try
                    ' The alias is everything after the entity name prefix and its space. For
                    ' example, "PROJECT Due Date" looks up "Due Date". Only the single
                    ' ActivityProjectSubEntity is read, so the joined result below holds at most
                    ' one value.
                    Dim fld As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FieldName.Substring(SubEntityApplicationName.Length), EntityManagerProject)
                    If Not (fld Is Nothing) Then
                        Select Case fld.ACTFieldType
                            Case Database.FieldDataType.ObjectList
                            Case Database.FieldDataType.Memo
                                Dim sReturnProjects As String = String.Empty
                                Try
                                    ' A Nothing value for the single project record gives an empty
                                    ' string.
                                    If Not fld.GetValue(ActivityProjectSubEntity) Is Nothing Then
                                        Dim sDetails As String = fld.GetValue(ActivityProjectSubEntity)
                                        sDetails = RTF.ConvertMEMOtoASC(sDetails, RTFTextbox)
                                        sReturnProjects = sDetails
                                    End If
                                    Return sReturnProjects
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim sReturnProjects As String = String.Empty
                                Try
                                    ' The text starts empty, so the IIf always takes its empty
                                    ' first part. The result is just the value's text, or empty
                                    ' when the value equals Nothing.
                                    If Not ((fld.GetValue(ActivityProjectSubEntity) = Nothing)) Then
                                        sReturnProjects = IIf(sReturnProjects = String.Empty, "", sReturnProjects & ", ") & CType(fld.GetValue(ActivityProjectSubEntity), Object).ToString
                                    Else
                                        sReturnProjects = IIf(sReturnProjects = String.Empty, "", sReturnProjects & ", ") & ""
                                    End If
                                Catch ex As Exception
                                End Try
                                Return sReturnProjects
                        End Select
                    End If
                Catch ex As Exception
                    ' An error in finding the descriptor is logged under its own tag. Errors while
                    ' reading the value are swallowed in the inner handlers.
                    LogError.Write(ex, "GetGridexColumnText:Visible:ENTITY:UnBound")
                End Try

            Else

            End If

        Catch ex As Exception
            ' Errors from the ACTIVITY branch, which has no inner handler, end here. An example is
            ' a property or helper that throws, and the error is logged with the requested field
            ' name.
            LogError.Write(ex, "GetGridexColumnText:FieldName = " & FieldName)
        End Try
        ' Every path that has not returned ends here with an empty string. This covers an unknown
        ' prefix, an unmatched field name, a private activity, ObjectList fields, a missing
        ' descriptor or manager, and swallowed errors in the memo branches.
        Return String.Empty

    End Function


End Class
#End If
