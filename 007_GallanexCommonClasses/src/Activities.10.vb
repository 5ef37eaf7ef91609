' Turns one named field of an ACT activity into display text, using a prefix on the field name to
' choose where the value comes from. "ACTIVITY " fields are read from the activity itself.
' "CONTACT ", "COMPANY ", "GROUP " and "OPPORTUNITY " fields are looked up through a field
' descriptor and read from the matching list the caller passes in. A name starting with the custom
' sub-entity manager's entity name is read from the single sub-entity record passed in. Rich text
' goes through RTF.ConvertRTFtoTXT with the caller's RichTextBox, times go through
' DateString.GetFormattedTime with the caller's hour format, and unmatched names, hidden fields
' and failures all end as an empty string rather than an exception.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Activities
Imports Act.Framework.Activities.ActivityContacts
Imports Act.Framework.Activities.ActivityGroups
Imports Act.Framework.Activities.ActivityCompanies
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports System.Globalization
Imports Place = Act.Framework.Location.Address
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities


Partial Public Class Activities


    ''' <summary>
    ''' The caller must pass the related contact, company, group and opportunity lists and the
    ''' project sub-entity already loaded for this activity. The method only reads them, and only
    ''' the one that the field prefix selects. The divider and the two contact display settings are
    ''' used only for "ACTIVITY ScheduledWith". The RichTextBox is used only for rich-text and
    ''' Document values, and HourFormat only for the formatted time fields.
    ''' </summary>
    Public Shared Function GetValue(ByVal HostFramework As ActFramework, ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal FieldName As String, ByVal Activity As Activity, ByVal DividerCharacter As String, ByVal ContactsDisplayType As String, ByVal ContactsDisplayOrder As String, ByVal RTFTextbox As RichTextBox, ByVal HourFormat As Integer, ByVal ActivityContactList As Act.Framework.Contacts.ContactList, ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, ByVal ActivityGroupList As Act.Framework.Groups.GroupList, ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As String
        ' When no project manager is passed, this lowercase value stays as the prefix. FieldName
        ' is upper-cased before the comparison, so in that case the project branch at the end
        ' cannot match.
        Dim ProjectOrProjectTaskName As String = "abcdefghijlk"
        Try

            ' With a manager, the prefix is the managed entity's name upper-cased plus one space.
            ' An entity named Project gives "PROJECT ", which matches field names such as "PROJECT
            ' Status".
            If EntityManagerProject IsNot Nothing Then ProjectOrProjectTaskName = EntityManagerProject.ManagedEntity.Name.ToUpper & " "

            ' The prefix tests upper-case FieldName, so they ignore case. The Case labels below
            ' spell each full name out in a fixed mixed case.
            If FieldName.ToUpper.StartsWith("ACTIVITY ") Then
                Select Case FieldName
                    Case "ACTIVITY ScheduledWith"
                        ' The scheduled-with names are built by GetMultipleContactNames from the
                        ' activity itself, together with the divider and display settings; the
                        ' ActivityContactList argument plays no part here.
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
                        ' Starts as UnAssignedResourceText, so an activity with no resources
                        ' returns that text instead of an empty string.
                        Dim Resources As String = UnAssignedResourceText
                        For Each ActivityResource As ActivityResources.ActivityResource In Activity.GetActivityResourcesFromDB
                            ' The first resource name replaces the unassigned text, and later
                            ' names are appended after a bare comma. Resources A and B give "A,B",
                            ' with no space, unlike the ", " used by the entity list fields below.
                            If Resources = UnAssignedResourceText Then
                                Resources = ActivityResource.Name
                            Else
                                Resources = Resources & "," & ActivityResource.Name
                            End If
                        Next
                        Return Resources

                    Case "ACTIVITY ScheduledBy"
                        Return Activity.ScheduledBy.ToString
                    Case "ACTIVITY ScheduledFor"
                        Return Activity.ScheduledFor.ToString
                    Case "ACTIVITY SourceId"
                        Return Activity.SourceId.ToString

                    Case "ACTIVITY StartTimeWeek"
                        Dim GC As Calendar = New GregorianCalendar()
                        ' Weeks start on Monday, and under CalendarWeekRule.FirstDay week 1 is
                        ' made of the days before the year's first Monday. A year beginning on a
                        ' Wednesday has five days in week 1, and its first Monday opens week 2.
                        ' The Integer result is converted to String on return.
                        Return GC.GetWeekOfYear(Activity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                    Case "ACTIVITY StartTimeMonth"
                        ' Returns the month number of OccurTime, 1 to 12, converted to String on
                        ' return, so there is no leading zero.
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

                    Case Else

                        ' On a timeless activity the list display times are blank, but
                        ' TimeAndDurationString and TimeString still format StartTime and
                        ' EndTime. "ACTIVITY StartTime" and "ACTIVITY EndTime" are matched
                        ' in both Selects below.
                        If Activity.IsTimeless Then
                            ' A name that neither this Select nor its non-timeless twin returns
                            ' for continues to the privacy check below.
                            Select Case FieldName
                                Case "ACTIVITY OccurTime"
                                    Return Activity.OccurTime.ToString
                                Case "ACTIVITY OccurEndTime"
                                    Return Activity.OccurEndTime.ToString
                                Case "ACTIVITY ListDisplayOccurTime"
                                    Return String.Empty
                                Case "ACTIVITY ListDisplayOccurEndTime"
                                    Return String.Empty
                                Case "ACTIVITY EndTime"
                                    Return Activity.EndTime.ToString
                                Case "ACTIVITY StartTime"
                                    Return Activity.StartTime.ToString
                                Case "ACTIVITY TimeAndDurationString"
                                    ' Data has six slots, indices 0 to 5, which String.Concat
                                    ' joins with no extra separator. The result has the shape
                                    ' "<start> - <end> [<duration>]", with each time first passed
                                    ' through GetFormattedTime with HourFormat.
                                    Dim Data(5) As String
                                    Data(0) = DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                                    Data(1) = " - "
                                    Data(2) = DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
                                    Data(3) = " ["
                                    ' Duration is placed in a String slot by implicit conversion
                                    ' rather than an explicit ToString call.
                                    Data(4) = Activity.Duration
                                    Data(5) = "]"
                                    Return String.Concat(Data)
                                Case "ACTIVITY TimeString"
                                    ' Only the formatted start and end short times are used,
                                    ' without the duration.
                                    Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
                            End Select
                        Else
                            ' For timed activities OccurTime, OccurEndTime, StartTime, EndTime and
                            ' both composite strings are built the same way as above; only the
                            ' list display times differ.
                            Select Case FieldName
                                Case "ACTIVITY OccurTime"
                                    Return Activity.OccurTime.ToString
                                Case "ACTIVITY OccurEndTime"
                                    Return Activity.OccurEndTime.ToString
                                Case "ACTIVITY ListDisplayOccurTime"
                                    ' The list display times are formatted from
                                    ' ListDisplayOccurTime and ListDisplayOccurEndTime here,
                                    ' whereas TimeAndDurationString and TimeString still use
                                    ' StartTime and EndTime.
                                    Return DateString.GetFormattedTime(Activity.ListDisplayOccurTime, HourFormat)
                                Case "ACTIVITY ListDisplayOccurEndTime"
                                    Return DateString.GetFormattedTime(Activity.ListDisplayOccurEndTime, HourFormat)
                                Case "ACTIVITY EndTime"
                                    Return Activity.EndTime.ToString
                                Case "ACTIVITY StartTime"
                                    Return Activity.StartTime.ToString
                                Case "ACTIVITY TimeAndDurationString"
                                    Dim Data(5) As String
                                    Data(0) = DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                                    Data(1) = " - "
                                    Data(2) = DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
                                    Data(3) = " ["
                                    Data(4) = Activity.Duration
                                    Data(5) = "]"
                                    Return String.Concat(Data)
                                Case "ACTIVITY TimeString"
                                    Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat)
                            End Select
                        End If


                        ' Only names that neither time Select returned for reach this point. A
                        ' private activity hides all of the following fields from anyone but its
                        ' organizer. A hidden field leaves this block without a value and ends at
                        ' the empty string returned at the bottom.
                        Dim IsActivityFieldVisible As Boolean = True
                        If Activity.IsPrivate = True Then
                            If Activity.IsLoggedUserOrganizer = False Then
                                IsActivityFieldVisible = False
                            End If
                        End If
                        If IsActivityFieldVisible = True Then


                            ' The names in this Select are the only activity fields subject to the
                            ' privacy rule; everything matched earlier, including Regarding-free
                            ' fields like Type and Priority, is returned even for private
                            ' activities.
                            Select Case FieldName

                                Case "ACTIVITY AssociatedWith"
                                    Return Activity.AssociatedWith.ToString
                                Case "ACTIVITY CurrentStateCompanies"
                                    Return Activity.CurrentStateCompanies.ToString
                                Case "ACTIVITY CurrentStateGroups"
                                    Return Activity.CurrentStateGroups.ToString
                                Case "ACTIVITY EmailBody"
                                    ' Email subject and body are always returned empty, whatever
                                    ' the activity holds.
                                    Return String.Empty
                                Case "ACTIVITY EmailSubject"
                                    Return String.Empty
                                Case "ACTIVITY Regarding"
                                    Return Activity.Regarding
                                Case "ACTIVITY Location"
                                    Return Activity.Location
                                Case "ACTIVITY ScheduledWithCompany"
                                    ' Company, email and phone text is built by helper methods
                                    ' from the activity itself rather than from the lists passed
                                    ' in.
                                    Return GetMultipleCompanyNames(HostFramework, Activity)

                                Case "ACTIVITY ScheduledWithEmail"
                                    Return GetMultipleContactEmail(HostFramework, Activity)
                                Case "ACTIVITY ScheduledWithPhone"
                                    Return GetMultipleContactPhone(HostFramework, Activity)
                                Case "ACTIVITY ScheduledWithPhoneExt"
                                    Return Activity.ScheduledWithPhoneExt
                                Case "ACTIVITY Details"
                                    ' Details hold rich text, which is converted to plain text
                                    ' through the caller's RichTextBox.
                                    Return RTF.ConvertRTFtoTXT(Activity.Details, RTFTextbox)
                                Case "ACTIVITY DetailsIcon"
                                    Try


                                    Catch ex As Exception
                                    End Try
                                Case Else
                            End Select
                        End If


                End Select
            ElseIf FieldName.ToUpper.StartsWith("CONTACT ") Then
                Try
                    Dim ContactFieldDescriptor As ContactFieldDescriptor = Nothing
                    ' Unlike the company, group and opportunity branches, the contact lookup
                    ' receives the whole FieldName, prefix included. A Nothing descriptor skips
                    ' the Select and ends in an empty string.
                    ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
                    If ContactFieldDescriptor IsNot Nothing Then
                        Select Case ContactFieldDescriptor.ACTFieldType
                            ' Image fields have no text form. The empty Case leaves the Select,
                            ' and the method returns an empty string.
                            Case ACTFieldType.Image
                            Case ACTFieldType.Document
                                Dim ContactProperty As String = String.Empty
                                Try
                                    ' For Document fields, each contact with a non-null value
                                    ' overwrites the previous result, so only the last such
                                    ' contact's converted text is returned.
                                    For Each Contact As Act.Framework.Contacts.Contact In ActivityContactList
                                        If ContactFieldDescriptor.GetValue(Contact) IsNot Nothing Then
                                            ContactProperty = RTF.ConvertRTFtoTXT(ContactFieldDescriptor.GetValue(Contact), RTFTextbox)
                                        End If
                                    Next
                                    Return ContactProperty
                                Catch ex As Exception
                                End Try
                            Case Else
                                ' If the list is Nothing or a read fails, the inner Catch swallows
                                ' the exception and whatever has been joined so far is returned.
                                Dim ContactProperty As String = String.Empty
                                Try
                                    For Each Contact As Act.Framework.Contacts.Contact In ActivityContactList
                                        ' The = Nothing test compares values on Object, so an
                                        ' empty string is treated as missing as well as a null.
                                        If Not ContactFieldDescriptor.GetValue(Contact) = Nothing Then
                                            ' Values are joined with ", ". A missing value before
                                            ' anything has been kept adds nothing, but a missing
                                            ' value after a kept one adds an empty entry. For
                                            ' example, A, null, C gives "A, , C", while null, B
                                            ' gives "B".
                                            ContactProperty = IIf(ContactProperty = String.Empty, "", ContactProperty & ", ") + ContactFieldDescriptor.GetValue(Contact).ToString
                                        Else
                                            ContactProperty = IIf(ContactProperty = String.Empty, "", ContactProperty & ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return ContactProperty
                        End Select
                    End If
                Catch ex As Exception
                    ' Only failures outside the inner Try blocks, such as in the descriptor
                    ' lookup, reach this Catch. They are logged with a contact tag, and the method
                    ' then returns an empty string.
                    LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                End Try

            ElseIf FieldName.ToUpper.StartsWith("COMPANY ") Then
                Try
                    Dim CompanyFieldDescriptor As CompanyFieldDescriptor = Nothing
                    ' The "COMPANY " text is removed with Replace, and the rest is matched against
                    ' the field's display name.
                    CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("COMPANY ", ""))
                    If CompanyFieldDescriptor IsNot Nothing Then
                        Select Case CompanyFieldDescriptor.ACTFieldType
                            ' Image, Document and other field types are handled exactly as in the
                            ' contact branch: no text, the last non-null converted value, or a ",
                            ' " joined list.
                            Case ACTFieldType.Image
                            Case ACTFieldType.Document
                                Dim CompanyProperty As String = String.Empty
                                Try
                                    ' Walks the company list the caller loaded for this activity;
                                    ' a Nothing list is caught below and yields an empty string.
                                    For Each Company As Act.Framework.Companies.Company In ActivityCompanyList
                                        If CompanyFieldDescriptor.GetValue(Company) IsNot Nothing Then
                                            CompanyProperty = RTF.ConvertRTFtoTXT(CompanyFieldDescriptor.GetValue(Company), RTFTextbox)
                                        End If
                                    Next
                                    Return CompanyProperty
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim CompanyProperty As String = String.Empty
                                Try
                                    For Each Company As Act.Framework.Companies.Company In ActivityCompanyList
                                        If Not CompanyFieldDescriptor.GetValue(Company) = Nothing Then
                                            ' Follows the same joining rule as contacts: companies
                                            ' with values A and C give "A, C", and a missing value
                                            ' in between gives "A, , C".
                                            CompanyProperty = IIf(CompanyProperty = String.Empty, "", CompanyProperty & ", ") + CompanyFieldDescriptor.GetValue(Company).ToString
                                        Else
                                            CompanyProperty = IIf(CompanyProperty = String.Empty, "", CompanyProperty & ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return CompanyProperty
                        End Select
                    End If
                Catch ex As Exception
                    ' Lookup failures are logged with a company tag before the method returns an
                    ' empty string.
                    LogError.Write(ex, "GetGridexColumnText:Visible:COMPANY")
                End Try

            ElseIf FieldName.ToUpper.StartsWith("GROUP ") Then
                Try
                    Dim GroupFieldDescriptor As GroupFieldDescriptor = Nothing
                    ' Group fields are found by display name after "GROUP " is removed from
                    ' FieldName.
                    GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("GROUP ", ""))
                    If GroupFieldDescriptor IsNot Nothing Then
                        Select Case GroupFieldDescriptor.ACTFieldType
                            Case ACTFieldType.Image
                            Case ACTFieldType.Document
                                Dim GroupProperty As String = String.Empty
                                Try
                                    ' As with companies, only the last group holding a Document
                                    ' value decides the returned text.
                                    For Each Group As Act.Framework.Groups.Group In ActivityGroupList
                                        If GroupFieldDescriptor.GetValue(Group) IsNot Nothing Then
                                            GroupProperty = RTF.ConvertRTFtoTXT(GroupFieldDescriptor.GetValue(Group), RTFTextbox)
                                        End If
                                    Next
                                    Return GroupProperty
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim GroupProperty As String = String.Empty
                                Try
                                    For Each Group As Act.Framework.Groups.Group In ActivityGroupList
                                        ' Missing group values are handled by the same ", "
                                        ' joining rule, so a leading missing value is dropped and
                                        ' a later one leaves an empty entry.
                                        If Not GroupFieldDescriptor.GetValue(Group) = Nothing Then
                                            GroupProperty = IIf(GroupProperty = String.Empty, "", GroupProperty & ", ") + GroupFieldDescriptor.GetValue(Group).ToString
                                        Else
                                            GroupProperty = IIf(GroupProperty = String.Empty, "", GroupProperty & ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return GroupProperty
                        End Select
                    End If
                Catch ex As Exception
                    ' Lookup failures are logged with a group tag before the method returns an
                    ' empty string.
                    LogError.Write(ex, "GetGridexColumnText:Visible:GROUP")
                End Try

            ElseIf FieldName.ToUpper.StartsWith("OPPORTUNITY ") Then
                Try
                    Dim OpportunityFieldDescriptor As MutableEntityFieldDescriptor = Nothing
                    ' Opportunity descriptors come back as the general
                    ' MutableEntityFieldDescriptor but are read the same way as the other
                    ' descriptors.
                    OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName.Replace("OPPORTUNITY ", ""))
                    If OpportunityFieldDescriptor IsNot Nothing Then
                        Select Case OpportunityFieldDescriptor.ACTFieldType
                            Case ACTFieldType.Image
                            Case ACTFieldType.Document
                                Dim OpportunityProperty As String = String.Empty
                                Try
                                    ' Only the last opportunity with a non-null Document value
                                    ' contributes its converted text.
                                    For Each Opportunity As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                                        If OpportunityFieldDescriptor.GetValue(Opportunity) IsNot Nothing Then
                                            OpportunityProperty = RTF.ConvertRTFtoTXT(OpportunityFieldDescriptor.GetValue(Opportunity), RTFTextbox)
                                        End If
                                    Next
                                    Return OpportunityProperty
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim OpportunityProperty As String = String.Empty
                                Try
                                    For Each Opportunity As Act.Framework.Opportunities.Opportunity In ActivityOpportunityList
                                        ' Opportunity values follow the same ", " joining and
                                        ' missing-value rule as the contact list.
                                        If Not OpportunityFieldDescriptor.GetValue(Opportunity) = Nothing Then
                                            OpportunityProperty = IIf(OpportunityProperty = String.Empty, "", OpportunityProperty & ", ") + OpportunityFieldDescriptor.GetValue(Opportunity).ToString
                                        Else
                                            OpportunityProperty = IIf(OpportunityProperty = String.Empty, "", OpportunityProperty & ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return OpportunityProperty
                        End Select
                    End If
                Catch ex As Exception
                    ' Lookup failures are logged with an opportunity tag before the method returns
                    ' an empty string.
                    LogError.Write(ex, "GetGridexColumnText:Visible:OPPORTUNITY")
                End Try

            ElseIf FieldName.ToUpper.StartsWith(ProjectOrProjectTaskName) Then
                Try
                    Dim EntityFieldDescriptor As CustomEntityFieldDescriptor

                    ' The alias is everything after the entity name prefix and its space.
                    EntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FieldName.Substring(ProjectOrProjectTaskName.Length), EntityManagerProject)
                    ' When no descriptor matches the alias, nothing is returned from this branch,
                    ' and the method ends with an empty string.
                    If EntityFieldDescriptor IsNot Nothing Then


                        ' Field types are handled as in the list branches, but against the one
                        ' ActivityProjectSubEntity record instead of a list.
                        Select Case EntityFieldDescriptor.ACTFieldType
                            Case ACTFieldType.Image
                            Case ACTFieldType.Document
                                Dim CustomEntityProperty As String = String.Empty
                                Try
                                    ' The single record's Document value is converted through the
                                    ' RichTextBox. A null value leaves the result empty.
                                    If EntityFieldDescriptor.GetValue(ActivityProjectSubEntity) IsNot Nothing Then
                                        CustomEntityProperty = RTF.ConvertRTFtoTXT(EntityFieldDescriptor.GetValue(ActivityProjectSubEntity), RTFTextbox)
                                    End If
                                    Return CustomEntityProperty
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim CustomEntityProperty As String = String.Empty
                                Try

                                    ' With only one record, CustomEntityProperty is still empty
                                    ' when the IIf runs. The result is therefore just the value's
                                    ' text, or empty when the value is missing or equal to an
                                    ' empty string.
                                    If Not EntityFieldDescriptor.GetValue(ActivityProjectSubEntity) = Nothing Then
                                        CustomEntityProperty = IIf(CustomEntityProperty = String.Empty, "", CustomEntityProperty & ", ") + EntityFieldDescriptor.GetValue(ActivityProjectSubEntity).ToString
                                    Else
                                        CustomEntityProperty = IIf(CustomEntityProperty = String.Empty, "", CustomEntityProperty & ", ") + String.Empty
                                    End If

                                Catch ex As Exception
                                End Try
                                Return CustomEntityProperty
                        End Select

                    End If

                Catch ex As Exception
                    ' Failures in the alias lookup are logged with an entity tag before the method
                    ' returns an empty string.
                    LogError.Write(ex, "GetGridexColumnText:Visible:ENTITY:UnBound")
                End Try
            Else

            End If
        Catch ex As Exception
            ' Any failure outside the branch handlers, such as a null FieldName or Activity, is
            ' logged together with the field name.
            LogError.Write(ex, "GetGridexColumnText:FieldName = " & FieldName)
        End Try
        ' Reached by every name that no branch returned for, by hidden private fields, by Image
        ' fields and by swallowed or logged errors.
        Return String.Empty
    End Function


End Class
