' Turns a field name such as "ACTIVITY Regarding" or "COMPANY City" into display text for one
' activity, choosing the data source by the name's upper-case prefix. Activity fields are read
' straight from the Activity object, and extended fields come from a custom sub-entity built for
' the activity on each call. Contact, company, group and opportunity fields are read from lists
' the caller passes in and joined into one string. A final branch reads a field of the supplied
' project sub-entity when the name starts with that entity's name. The caller's RichTextBox turns
' rich text into plain text, and every failure or unmatched name yields an empty string.
Imports Act.Framework.Database
Imports Act.Shared.Collections
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework
Imports Act.Framework.ActivityResources
Imports Act.Framework.ACTApplication
Imports Act.Framework.ObjectIds
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Views
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports bcParser
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.CustomSubEntity
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Partial Public Class Activities
    ''' <summary>
    ''' Returns the text for FieldName, or an empty string when the name is not recognised, the
    ''' value is hidden or an error occurs. The contact, company, group and opportunity lists are
    ''' read as given, so the caller decides which related records count. HourFormat shapes every
    ''' time it formats, and the divider and display settings are used only for the ScheduledWith
    ''' names. RTFTextbox is used for most rich-text conversions and must be a usable control.
    ''' </summary>
    Public Shared Function GetValue(ByRef HostApplication As Act.UI.ActApplication, _
                               ByVal HostFramework As ActFramework, _
                               ByVal EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal FieldName As String, _
                               ByVal Activity As Activity, _
                               ByVal DividerCharacter As String, _
                               ByVal ContactsDisplayType As String, _
                               ByVal ContactsDisplayOrder As String, _
                               ByVal RTFTextbox As RichTextBox, _
                               ByVal HourFormat As Integer, _
                               ByVal ActivityContactList As Act.Framework.Contacts.ContactList, _
                               ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, _
                               ByVal ActivityGroupList As Act.Framework.Groups.GroupList, _
                               ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                               ByVal ActivityProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex) As String
        ' Any exception that the inner handlers do not catch is logged here with the field name,
        ' and control then reaches the final empty-string return.
        Try
            'Get Entity Names
            Dim ContactDesc As String = "abcdefghijlk"
            ' When a project manager is supplied, the prefix for the last branch becomes its
            ' entity name in upper case plus a space. For example, an entity named Project gives
            ' "PROJECT ".
            If EntityManagerProject IsNot Nothing Then ContactDesc = EntityManagerProject.ManagedEntity.Name.ToUpper + " "

            ' The prefix tests ignore case through ToUpper, but the Select Case blocks below
            ' compare FieldName exactly as passed. Branches are tried in order, so a project
            ' entity whose upper-case name matches an earlier prefix such as "CONTACT" never
            ' reaches its own branch.
            If FieldName.ToUpper.StartsWith("ACTIVITY ") Then
                Select Case FieldName
                    ' A private activity hides its attendee names from anyone but the organizer.
                    ' Otherwise the helper builds the list using the caller's divider and contact
                    ' display type and order.
                    Case "ACTIVITY ScheduledWith" : If Activity.IsPrivate AndAlso Not Activity.IsLoggedUserOrganizer Then Return String.Empty Else Return GetMultipleContactNames(HostFramework, Activity, DividerCharacter, ContactsDisplayType, ContactsDisplayOrder)
                    Case "ACTIVITY AccessorActivityId" : Return Activity.AccessorActivityId.ToString
                    Case "ACTIVITY AccessorId" : Return Activity.AccessorId.ToString
                    Case "ACTIVITY AccessorName" : Return Activity.AccessorName.ToString
                    Case "ACTIVITY AccessorActivityId" : Return Activity.AccessorActivityId.ToString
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
                    Case "ACTIVITY IsRecurringEvent" : Return Activity.IsRecurringEvent.ToString
                    Case "ACTIVITY RecurModifier" : Return Activity.RecurModifier.ToString
                    Case "ACTIVITY RecurMonth" : Return Activity.RecurMonth.ToString
                    Case "ACTIVITY RecurPeriod" : Return Activity.RecurPeriod.ToString
                    Case "ACTIVITY RecurSourceActivityId" : Return Activity.RecurSourceActivityId.ToString
                    ' Joins the names of the activity's resources, as read from the database, with
                    ' a bare comma. Two resources "Room A" and "Projector" give "Room
                    ' A,Projector". With no resources the loop never runs, and the
                    ' UnAssignedResourceText value is returned unchanged.
                    Case "ACTIVITY Resources"
                        Dim ResourceNames As String = UnAssignedResourceText
                        Dim ActResource As ActivityResource
                        For Each ActResource In Activity.GetActivityResourcesFromDB
                            ' The first resource replaces the placeholder text instead of being
                            ' appended to it, so the placeholder never appears in front of real
                            ' names.
                            If ResourceNames = UnAssignedResourceText Then
                                ResourceNames = ActResource.Name
                            Else
                                ResourceNames = String.Concat(ResourceNames, "," & ActResource.Name)
                            End If
                        Next
                        Return ResourceNames
                    Case "ACTIVITY ScheduledBy" : Return Activity.ScheduledBy.ToString()
                    Case "ACTIVITY ScheduledFor" : Return Activity.ScheduledFor.ToString()
                    Case "ACTIVITY SourceId" : Return Activity.SourceId.ToString()
                    ' The short time string is reformatted by DateString.GetFormattedTime
                    ' according to HourFormat. Because this case is matched here, before the
                    ' timeless test, StartTime is formatted the same way whether or not the
                    ' activity is timeless.
                    Case "ACTIVITY StartTime" : Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                    ' Gives the week number of OccurTime in a Gregorian calendar where week 1
                    ' starts on 1 January and each later week starts on a Monday. If 1 January is
                    ' a Wednesday, days 1 to 5 are week 1 and Monday 6 January begins week 2. The
                    ' Integer is converted to String on return.
                    Case "ACTIVITY StartTimeWeek"
                        Dim c As System.Globalization.Calendar = New System.Globalization.GregorianCalendar
                        Return c.GetWeekOfYear(Activity.OccurTime, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                    ' The month number, 1 to 12, is taken from OccurTime rather than StartTime and
                    ' converted to String on return.
                    Case "ACTIVITY StartTimeMonth" : Return Activity.OccurTime.Month
                    Case "ACTIVITY Type" : Return Activity.Type.ToString()
                    Case "ACTIVITY TypeId" : Return Activity.TypeId.ToString()
                    Case "ACTIVITY TypeImage" : Return Activity.TypeImage.ToString()
                    Case "ACTIVITY TypeName" : Return Activity.TypeName.ToString()
                    Case "ACTIVITY UseAllDayBanner" : Return Activity.UseAllDayBanner.ToString()
                End Select
                ' For a timeless activity the ListDisplayOccurTime and ListDisplayOccurEndTime
                ' cases return the Timeless label; the non-timeless set formats the times.
                If Activity.IsTimeless Then
                    Select Case FieldName
                        Case "ACTIVITY OccurTime" : Return Activity.OccurTime.ToString
                        Case "ACTIVITY OccurEndTime" : Return Activity.OccurEndTime.ToString
                        Case "ACTIVITY EndTime" : Return Activity.EndTime.ToString
                        Case "ACTIVITY ListDisplayOccurTime", "ACTIVITY ListDisplayOccurEndTime" : Return "Timeless"
                        Case "ACTIVITY StartTime" : Return DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat)
                        ' Builds "start - end [duration]" from the formatted start and end times
                        ' and the Duration value, so a one-hour meeting shows both times followed
                        ' by its duration in brackets.
                        Case "ACTIVITY TimeAndDurationString" : Return String.Concat(DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat), " - ", DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat), " [", Activity.Duration, "]")
                        Case "ACTIVITY TimeString" : Return String.Concat(DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat), " - ", DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat))
                    End Select
                Else
                    Select Case FieldName
                        Case "ACTIVITY OccurTime" : Return Activity.OccurTime.ToString
                        Case "ACTIVITY OccurEndTime" : Return Activity.OccurEndTime.ToString
                        Case "ACTIVITY EndTime" : Return Activity.EndTime.ToString
                        ' In this branch the activity is not timeless, so the ListDisplay times
                        ' are formatted through GetFormattedTime with HourFormat.
                        Case "ACTIVITY ListDisplayOccurTime" : If Activity.IsTimeless Then Return "Timeless" Else Return DateString.GetFormattedTime(Activity.ListDisplayOccurTime, HourFormat)
                        Case "ACTIVITY ListDisplayOccurEndTime" : If Activity.IsTimeless Then Return "Timeless" Else Return DateString.GetFormattedTime(Activity.ListDisplayOccurEndTime, HourFormat)
                        Case "ACTIVITY TimeAndDurationString" : Return String.Concat(DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat), " - ", DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat), " [", Activity.Duration, "]")
                        Case "ACTIVITY TimeString" : Return String.Concat(DateString.GetFormattedTime(Activity.StartTime.ToShortTimeString, HourFormat), " - ", DateString.GetFormattedTime(Activity.EndTime.ToShortTimeString, HourFormat))
                    End Select
                End If
                ' Only the organizer sees the content fields below on a private activity; everyone
                ' else gets an empty string. Fields returned above this point, such as
                ' times and type, are shown whatever the privacy.
                Dim CanViewActivity As Boolean = True
                'Check if allowed to acces private
                If Activity.IsPrivate Then
                    If Not Activity.IsLoggedUserOrganizer Then CanViewActivity = False
                End If
                If CanViewActivity Then
                    Select Case FieldName
                        Case "ACTIVITY AssociatedWith"
                            Return Activity.AssociatedWith.ToString()
                        Case "ACTIVITY CurrentStateCompanies"
                            Return Activity.CurrentStateCompanies.ToString()
                        Case "ACTIVITY CurrentStateGroups"
                            Return Activity.CurrentStateGroups.ToString()
                        ' The email fields always return an empty string whatever the activity
                        ' holds.
                        Case "ACTIVITY EmailBody" : Return String.Empty
                        Case "ACTIVITY EmailSubject" : Return String.Empty
                        Case "ACTIVITY Regarding" : Return Activity.Regarding
                        Case "ACTIVITY Location" : Return Activity.Location
                        ' The company, email and phone helpers each collect details of the
                        ' activity's attendees, and only the phone helper also receives the host
                        ' application.
                        Case "ACTIVITY ScheduledWithCompany" : Return GetMultipleCompanyNames(HostFramework, Activity)
                        Case "ACTIVITY ScheduledWithEmail" : Return GetMultipleContactEmail(HostFramework, Activity)
                        Case "ACTIVITY ScheduledWithPhone" : Return GetMultipleContactPhone(HostApplication, HostFramework, Activity)
                        Case "ACTIVITY ScheduledWithPhoneExt" : Return Activity.ScheduledWithPhoneExt
                        ' Details are stored as rich text and converted to plain text through the
                        ' RichTextBox the caller passed in.
                        Case "ACTIVITY Details" : Return RTF.ConvertRTFtoTXT(Activity.Details, RTFTextbox)
                        Case "ACTIVITY DetailsIcon"
                            Try
                            Catch ex As Exception
                            End Try
                    End Select
                End If
            ElseIf FieldName.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV ") Then
                ' Both managers must be present, because the extended entity is found through the
                ' relation manager and its fields are described by the extended manager. Because
                ' And does not short-circuit, both Nothing tests always run.
                If EntityManagerExtended IsNot Nothing And EntityManagerRelation IsNot Nothing Then
                    Dim ActivityExtended As CustomSubEntityGallanex
                    ' The extended record is fetched in display mode on every call. If no record
                    ' is returned, the branch returns nothing and the call ends with an empty
                    ' string.
                    ActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.Display, Activity, EntityManagerExtended, EntityManagerRelation)
                    If ActivityExtended IsNot Nothing Then
                        ' The field is found by comparing the upper-cased display name, with the
                        ' "TOOLKITEXTENDED_ACTV " prefix added, against the upper-cased FieldName.
                        ' The first descriptor that matches and holds a value gives the result.
                        Dim CustomFields As Act.Framework.CustomEntities.CustomEntityFieldDescriptor() = EntityManagerExtended.GetCustomEntityFieldDescriptors()
                        For Each CustomField As CustomEntityFieldDescriptor In CustomFields
                            If FieldName.ToUpper = "TOOLKITEXTENDED_ACTV " + CustomField.DisplayName.ToUpper Then
                                ' If a matching field holds no value, the loop moves on to the
                                ' remaining descriptors. Unless another one matches, the call
                                ' falls through to the empty-string return.
                                If CustomField.GetValue(ActivityExtended) IsNot Nothing Then
                                    Try
                                        If CustomField.ACTFieldType = FieldDataType.RichText Then
                                            ' Rich text here is converted with a new RichTextBox,
                                            ' not the one passed in, and disposed after use.
                                            Using ExtendedTextbox As New RichTextBox
                                                Return RTF.ConvertRTFtoTXT(CustomField.GetValue(ActivityExtended), ExtendedTextbox)
                                            End Using
                                        Else
                                            ' The Object value is converted to String implicitly
                                            ' on return. A failure in either the conversion or the
                                            ' rich-text conversion is swallowed, and the loop then
                                            ' continues with the next descriptor.
                                            Return CustomField.GetValue(ActivityExtended)
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next
                    End If
                End If
            ElseIf FieldName.ToUpper.StartsWith("CONTACT ") Then
                Try
                    Dim ContactField As ContactFieldDescriptor = Nothing
                    ' The full field name, prefix included, is handed to the lookup, unlike the
                    ' company, group and opportunity branches, which strip their prefix first.
                    ContactField = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
                    If ContactField IsNot Nothing Then
                        Select Case ContactField.ACTFieldType
                            ' Boolean fields return nothing in this Select, so they end in the
                            ' final empty string.
                            Case FieldDataType.Boolean 'Will never happen, but incase
                            Case FieldDataType.RichText
                                Dim contactvalue As String = String.Empty
                                Try
                                    ' Rich text is not joined. Each contact with a value
                                    ' overwrites the previous one, so only the last non-empty
                                    ' contact's text is returned. An exception is swallowed
                                    ' without logging and leads to the empty-string return.
                                    For Each c As Contact In ActivityContactList
                                        If ContactField.GetValue(c) IsNot Nothing Then contactvalue = RTF.ConvertRTFtoTXT(ContactField.GetValue(c), RTFTextbox)
                                    Next
                                    Return contactvalue
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim contactvalue As String = String.Empty
                                Try
                                    For Each c As Contact In ActivityContactList
                                        ' An empty value still adds a separator once text
                                        ' exists. Values "A", Nothing, "B" give "A, ,
                                        ' B", while a leading empty value leaves no mark: Nothing,
                                        ' "B" gives "B".
                                        If ContactField.GetValue(c) IsNot Nothing Then
                                            contactvalue = IIf(contactvalue = String.Empty, "", contactvalue + ", ") + (ContactField.GetValue(c)).ToString
                                        Else
                                            contactvalue = IIf(contactvalue = String.Empty, "", contactvalue + ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                    ' On failure the partial joined text is discarded, so the
                                    ' caller receives an empty string rather than a half-built
                                    ' list.
                                    LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                                    contactvalue = String.Empty
                                End Try
                                Return contactvalue
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:CONTACT")
                End Try
            ElseIf FieldName.ToUpper.StartsWith("COMPANY ") Then
                Try
                    Dim CompanyField As CompanyFieldDescriptor = Nothing
                    ' Replace removes the exact upper-case text "COMPANY " wherever it occurs, and
                    ' the remainder is looked up as a company field display name.
                    CompanyField = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("COMPANY ", ""))
                    If CompanyField IsNot Nothing Then
                        Select Case CompanyField.ACTFieldType
                            Case FieldDataType.Boolean 'Will never happen, but incase
                            Case FieldDataType.RichText
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each c As Company In ActivityCompanyList
                                        ' As with contacts, rich text from several companies is
                                        ' not joined; the last company with a value wins.
                                        If CompanyField.GetValue(c) IsNot Nothing Then fieldvalue = RTF.ConvertRTFtoTXT(CompanyField.GetValue(c), RTFTextbox)
                                    Next
                                    Return fieldvalue
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each c As Company In ActivityCompanyList
                                        ' The test uses = Nothing, under which an empty string
                                        ' also counts as Nothing. Empty text therefore goes to the
                                        ' else branch, which adds only a separator once text
                                        ' exists.
                                        If Not CompanyField.GetValue(c) = Nothing Then
                                            ' Values are joined with a comma and a space.
                                            ' Companies with "North" and "South" give "North,
                                            ' South". An exception here is swallowed, and whatever
                                            ' was joined so far is still returned.
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + (CompanyField.GetValue(c)).ToString
                                        Else
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return fieldvalue
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:COMPANY")
                End Try
            ElseIf FieldName.ToUpper.StartsWith("GROUP ") Then
                Try
                    Dim GroupField As GroupFieldDescriptor = Nothing
                    ' The group branch follows the company pattern. The upper-case prefix is
                    ' removed, the display name is looked up, rich text keeps the last group's
                    ' value, and other types are joined with ", ".
                    GroupField = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, FieldName.Replace("GROUP ", ""))
                    If GroupField IsNot Nothing Then
                        Select Case GroupField.ACTFieldType
                            Case FieldDataType.Boolean 'Will never happen, but incase
                            Case FieldDataType.RichText
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Groups.Group In ActivityGroupList
                                        ' Each group with a value overwrites the text from the one
                                        ' before, so a single group's text comes back rather than
                                        ' a joined list.
                                        If GroupField.GetValue(c) IsNot Nothing Then fieldvalue = RTF.ConvertRTFtoTXT(GroupField.GetValue(c), RTFTextbox)
                                    Next
                                    Return fieldvalue
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each c As Act.Framework.Groups.Group In ActivityGroupList
                                        ' The same = Nothing test as in the company branch sends
                                        ' empty strings to the separator-only path.
                                        If Not GroupField.GetValue(c) = Nothing Then
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + (GroupField.GetValue(c)).ToString
                                        Else
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                Return fieldvalue
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:GROUP")
                End Try
            ElseIf FieldName.ToUpper.StartsWith("OPPORTUNITY ") Then
                Try
                    Dim OpportunityField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    ' Opportunity fields are described by a mutable-entity descriptor found from
                    ' the name with "OPPORTUNITY " removed. The lookup method's name shows it
                    ' accepts more than one kind of field identifier.
                    OpportunityField = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName.Replace("OPPORTUNITY ", ""))
                    If OpportunityField IsNot Nothing Then
                        Select Case OpportunityField.ACTFieldType
                            Case FieldDataType.Boolean 'Will never happen, but incase
                            Case FieldDataType.RichText
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each o As Opportunity In ActivityOpportunityList
                                        ' Only the last opportunity with a rich-text value
                                        ' contributes, converted through the caller's RichTextBox.
                                        If OpportunityField.GetValue(o) IsNot Nothing Then fieldvalue = RTF.ConvertRTFtoTXT(OpportunityField.GetValue(o), RTFTextbox)
                                    Next
                                    Return fieldvalue
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim fieldvalue As String = String.Empty
                                Try
                                    For Each o As Opportunity In ActivityOpportunityList
                                        ' Non-rich values from all the supplied opportunities are
                                        ' joined with ", ", with empty values handled as in the
                                        ' company branch.
                                        If Not OpportunityField.GetValue(o) = Nothing Then
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + (OpportunityField.GetValue(o)).ToString
                                        Else
                                            fieldvalue = IIf(fieldvalue = String.Empty, "", fieldvalue + ", ") + String.Empty
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                ' If the loop throws, the text joined before the failure is still
                                ' returned, because the inner handler neither logs nor clears it.
                                Return fieldvalue
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGridexColumnText:Visible:OPPORTUNITY")
                End Try
            ElseIf FieldName.ToUpper.StartsWith(ContactDesc) Then
                Try
                    ' The alias is everything after the entity name prefix and its space, so
                    ' "PROJECT Budget Code" looks up "Budget Code".
                    Dim BrokerField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FieldName.Substring(ContactDesc.Length), EntityManagerProject)
                    ' A field that no alias matches returns nothing from this branch and leads to
                    ' the empty-string return.
                    If BrokerField IsNot Nothing Then
                        Select Case BrokerField.ACTFieldType
                            ' Boolean fields are not converted here and end in the final empty
                            ' string.
                            Case FieldDataType.Boolean
                            Case FieldDataType.RichText
                                Dim BrokerValue As String = String.Empty
                                Try
                                    ' Only the single ActivityProjectSubEntity is read, so no
                                    ' values are joined. The result is the converted text, or an
                                    ' empty string when the field has no value.
                                    If BrokerField.GetValue(ActivityProjectSubEntity) IsNot Nothing Then BrokerValue = RTF.ConvertRTFtoTXT(BrokerField.GetValue(ActivityProjectSubEntity), RTFTextbox)
                                    Return BrokerValue
                                Catch ex As Exception
                                End Try
                            Case Else
                                Dim BrokerValue As String = String.Empty
                                Try
                                    ' BrokerValue is always empty at this point, so the separator
                                    ' is never added. The result is just the value's text, or an
                                    ' empty string when the value equals Nothing.
                                    If Not BrokerField.GetValue(ActivityProjectSubEntity) = Nothing Then
                                        BrokerValue = IIf(BrokerValue = String.Empty, "", BrokerValue + ", ") + (BrokerField.GetValue(ActivityProjectSubEntity)).ToString
                                    Else
                                        BrokerValue = IIf(BrokerValue = String.Empty, "", BrokerValue + ", ") + String.Empty
                                    End If
                                Catch ex As Exception
                                End Try
                                Return BrokerValue
                        End Select
                    End If
                Catch ex As Exception
                    ' Lookup failures in this branch are logged under an UnBound tag, and control
                    ' then reaches the final empty-string return.
                    LogError.Write(ex, "GetGridexColumnText:Visible:ENTITY:UnBound")
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetGridexColumnText:FieldName = " & FieldName)
        End Try
        ' Every path that does not return earlier ends here with an empty string. This covers
        ' unknown names, unmatched prefixes, Boolean fields, hidden private content and swallowed
        ' errors.
        Return String.Empty
    End Function
End Class
