' Fills one grid-bound DataRow from an ACT activity so the Janus GridEX can show it. The single
' shared method works in stages. It first summarises the invitation state across the activity's
' instances, then fills contact-derived columns for grid columns that are visible or requested.
' Next it writes a fixed set of "ACTIVITY ..." cells and copies fields from two optional custom
' sub-entities. Depending on the caller's flags, it finally copies the first linked opportunity
' and the first history. All writes sit between BeginEdit and EndEdit on the row, and most cells
' assume the row's table already has the matching column.
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.Diagnostics
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework


Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Utilities

Partial Public Class Activities

    ''' <summary>
    ''' The grid's root-table columns decide which contact-derived cells get filled. sDataMembers
    ''' can force hidden columns in by substring match. RTFBox is passed to every RTF-to-text
    ''' conversion, and HourFormat to every time formatter. The two sub-entity/manager pairs are
    ''' each skipped unless both values are non-null.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, _
                           ByRef cActivity As Act.Framework.Activities.Activity, ByVal lShowActColorRules As Boolean, _
                           ByVal m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, _
                           ByVal lPullContactFields As Boolean, _
                             ByVal ProjectSubEntity As CustomSubEntityGallanex, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                           ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, ByVal EntityManagerActivityEntended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                           ByVal RTFBox As System.Windows.Forms.RichTextBox, _
                            ByVal HourFormat As Integer, _
                            ByVal lPullOpportunities As Boolean, ByVal lPullHistories As Boolean)


        ' Any exception that escapes the inner handlers reaches the outer Catch and is thrown
        ' again to the caller. In that case EndEdit is never reached, so the row stays in edit
        ' mode.
        Try
            Dim cActivityResource As Act.Framework.ActivityResources.ActivityResource
            Dim cGroup As Act.Framework.Groups.Group
            Dim cCompany As Act.Framework.Companies.Company
            Dim cActivityX As Act.Framework.Activities.Activity
            Dim cHistory As Act.Framework.Histories.History
            Dim cNote As Act.Framework.Notes.Note

            ' Holds the row in edit mode so the many cell writes below are committed together by
            ' the EndEdit at the end of the method.
            cRow.BeginEdit()

            ' Optional columns are tested by name first, because indexing a DataRow by a column
            ' name the table lacks raises an exception.
            If cRow.Table.Columns("ACTActivity") Is Nothing = False Then
                cRow("ACTActivity") = cActivity
            End If

            'Invitation status of all instances
            If cRow.Table.Columns("ActivityStatus") Is Nothing = False Then
                ' A zero is written first, so the cell ends up 0 whenever the multi-instance
                ' summary below is skipped or finds fewer than two instances.
                cRow("ActivityStatus") = 0
                ' The summary is only computed when someone other than the logged user takes part
                ' and the activity has more than one contact.
                If Not cActivity.IsLoggedUserOnlyParticipant And cActivity.ContactCount > 1 Then
                    Dim cActivityList As Act.Framework.Activities.ActivityList
                    Dim nLastIndex As Integer
                    Dim nActivityStatus As Integer
                    cActivityList = Nothing
                    ' Loads the list of instances that share this activity's ID. nLastIndex is one
                    ' less than the instance count, and the tests below compare the status tallies
                    ' against it.
                    cActivityList = GetActivityListByGuid(HostFramework, cActivity.ActivityId, CType(1, Act.Framework.Activities.FirstInstanceRestriction))
                    nLastIndex = cActivityList.Count - 1
                    nActivityStatus = 0
                    If cActivityList.Count > 1 Then
                        Dim nStatus0Count As Integer
                        Dim nStatus2Count As Integer
                        Dim nStatus9Count As Integer
                        Dim nStatus1Count As Integer
                        nStatus0Count = 0
                        nStatus2Count = 0
                        nStatus9Count = 0
                        nStatus1Count = 0
                        ' Counts the instances by InvitationStatus value. Values other than 0, 1,
                        ' 2 and 9 are not counted at all.
                        For Each cActivityInstance As Act.Framework.Activities.Activity In cActivityList
                            Select Case CInt(cActivityInstance.InvitationStatus)
                                Case 0
                                    nStatus0Count = nStatus0Count + 1
                                Case 2
                                    nStatus2Count = nStatus2Count + 1
                                Case 9
                                    nStatus9Count = nStatus9Count + 1
                                Case 1
                                    nStatus1Count = nStatus1Count + 1
                            End Select
                        Next
                        ' One status-0 instance is discounted so that the status-0 tally lines up
                        ' with nLastIndex, which is also the count minus one. If no instance has
                        ' status 0 the tally becomes -1, which fails every test below that uses
                        ' it.
                        nStatus0Count = nStatus0Count - 1
                        ' The tests are tried in order and the first match wins. For example, with
                        ' four instances all at status 0, the tally is 4-1=3, which equals
                        ' nLastIndex 3, so the result is 1. With three instances where one is 0
                        ' and two are 1, the status-1 tally 2 equals nLastIndex 2, so the result
                        ' is 2.
                        If nLastIndex = nStatus0Count Then
                            nActivityStatus = 1
                        ElseIf nLastIndex = nStatus1Count Then
                            nActivityStatus = 2
                        ElseIf nStatus0Count > 0 And nStatus2Count = 0 And nStatus9Count = 0 Then
                            nActivityStatus = 3
                        ElseIf nStatus0Count > 0 And (nStatus2Count <> 0 Or nStatus9Count <> 0) Then
                            nActivityStatus = 4
                        ElseIf nStatus1Count > 0 And (nStatus2Count <> 0 Or nStatus9Count <> 0) Then
                            nActivityStatus = 5
                        ElseIf nLastIndex = nStatus2Count + nStatus9Count Then
                            nActivityStatus = 6
                        Else
                            nActivityStatus = 0
                        End If
                        cRow("ActivityStatus") = nActivityStatus
                    End If
                End If
            End If

            Dim cContact As Act.Framework.Activities.ActivityContact
            Dim sM As String
            ' Builds the "Scheduled With" text by joining contact display names with a comma and a
            ' space. It stays empty when the activity has no contacts.
            sM = String.Empty
            'Scheduled With 
            For Each cContact In cActivity.ActivityContacts
                If sM = String.Empty Then
                    sM = cContact.DisplayName
                Else
                    sM = sM & ", " & cContact.DisplayName
                End If
            Next
            Dim sFieldValue As String
            Dim cContactCustom As Act.Framework.Contacts.Contact


            ' The contact-column pass walks every grid column and, inside that, every contact of
            ' the activity. Text values are gathered across all contacts of one column before the
            ' cell is written.
            If lPullContactFields = True Then


                'Gridex Activity Custom Fields Contacts
                For Each col2 As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns

                    ' IndexOf is a substring test, so a hidden column is also filled when its
                    ' DataMember appears anywhere inside sDataMembers, including as part of a
                    ' longer name.
                    If col2.Visible = True Or sDataMembers.IndexOf(col2.DataMember) > -1 Then


                        ' Reset once per column rather than once per contact, so the loop below
                        ' builds one comma-separated value from all contacts, and the cell is
                        ' rewritten after each contact.
                        sFieldValue = String.Empty
                        For Each cContact In cActivity.ActivityContacts
                            'Check for Contact Data
                            If col2.DataMember.ToString.StartsWith("FLD_CUSTOM ") = True Then
                                ' Looks up the full contact record by the activity contact's key,
                                ' so the lookups below can run against it.
                                cContactCustom = GetCurrentContact(HostFramework, cContact.Key.ToString, False)
                                'CUSTOM SELECTION

                                Select Case col2.DataMember.Substring("FLD_CUSTOM ".Length).ToUpper
                                    Case "GROUPS"
                                        For Each cGroup In HostFramework.Groups.GetGroupsByStaticContact(cContactCustom, Nothing)
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + cGroup.Name
                                        Next
                                    Case "COMPANIES"
                                        For Each cCompany In HostFramework.Companies.GetCompaniesByStaticContact(cContactCustom, Nothing)
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + cCompany.Name
                                        Next
                                    Case "ACTIVITIES"
                                        For Each cActivityX In HostFramework.Activities.GetActivitiesForContact(cContactCustom, CType(0, Act.Framework.Activities.FirstInstanceRestriction))
                                            ' Each of this contact's activities adds its type
                                            ' name, so a contact with two calls and a meeting adds
                                            ' three comma-separated entries.
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + cActivityX.Type.ToString
                                        Next
                                    Case "HISTORIES"
                                        For Each cHistory In HostFramework.Histories.GetHistories(Nothing, cContactCustom)
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + cHistory.Regarding
                                        Next
                                    Case "NOTES"
                                        For Each cNote In HostFramework.Notes.GetNotes(Nothing, cContactCustom)
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + cNote.NoteText
                                        Next
                                    ' Names not listed leave the value as it was. For the first
                                    ' contact that is empty, so the cell becomes DBNull.
                                    Case Else

                                End Select

                                ' A failed write, for example when the table has no such column,
                                ' is ignored, and the next contact is still processed.
                                Try
                                    If sFieldValue = String.Empty Then
                                        cRow(col2.DataMember) = DBNull.Value
                                    Else
                                        cRow(col2.DataMember) = sFieldValue
                                    End If
                                Catch ex As Exception
                                End Try
                            ElseIf col2.DataMember.ToString.StartsWith("WEB_SERVICE ") = True Then
                                Try
                                    ' The business postal code decides which placeholder text, if
                                    ' any, is written to this column for the contact.
                                    cContactCustom = GetCurrentContact(HostFramework, cContact.Key.ToString, False)

                                    Dim sIDVal As String
                                    sIDVal = String.Empty
                                    sIDVal = cContactCustom.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)

                                    ' A contact with no business postal code gets "n/a". With
                                    ' a postal code and lws_Gallanex False, the value is
                                    ' "none".
                                    If sIDVal Is Nothing = False And sIDVal Is String.Empty = False Then
                                        If lws_Gallanex = True Then
                                        Else
                                            sFieldValue = "none"
                                        End If
                                        If lws_External_ripedev = True Then
                                        End If

                                    Else
                                        sFieldValue = "n/a"
                                    End If


                                    ' When no placeholder was set, the cell is cleared to DBNull.
                                    ' A failed write of a non-empty value is ignored, but any
                                    ' other failure in this block propagates through the outer
                                    ' handlers.
                                    If sFieldValue = String.Empty Then
                                        cRow(col2.DataMember) = DBNull.Value
                                    Else
                                        Try
                                            cRow(col2.DataMember) = sFieldValue
                                        Catch ex As Exception

                                        End Try

                                    End If
                                Catch ex As Exception
                                    Throw ex
                                End Try

                            ElseIf col2.DataMember.ToString.StartsWith("CONTACT ") = True Then

                                Dim dField As Act.Framework.Contacts.ContactFieldDescriptor
                                ' Columns whose DataMember yields no contact field descriptor are
                                ' skipped for every contact.
                                dField = Contacts.GetContactFieldDescriptorByANY(col2.DataMember, HostFramework)

                                If dField Is Nothing = False Then
                                    cContactCustom = GetCurrentContact(HostFramework, cContact.Key.ToString, False)
                                    ' Date fields are written straight to the cell without
                                    ' joining, so with several contacts the last contact's value
                                    ' wins.
                                    If dField.ACTFieldType = Database.FieldDataType.DateTime Then
                                        Try
                                            cRow(col2.DataMember) = dField.GetValue(cContactCustom)
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Dim str As String
                                        str = dField.GetValue(cContactCustom)
                                        ' A contact with no value still adds a separator once the
                                        ' text is non-empty. For example, values "x", nothing and
                                        ' "y" produce "x,,y". If the first contact has no value,
                                        ' nothing is added, so the same three in the order
                                        ' nothing, "x", "y" give "x,y".
                                        If Not (str Is Nothing) Then
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + dField.GetValue(cContactCustom).ToString
                                        Else
                                            sFieldValue = sFieldValue + IIf(sFieldValue = String.Empty, "", ",") + String.Empty
                                        End If

                                        Try
                                            ' Only this branch adds a missing column on demand, as
                                            ' an untyped DataColumn named after the grid
                                            ' DataMember.
                                            If cRow.Table.Columns(col2.DataMember) Is Nothing Then
                                                Dim muDataColumn As New DataColumn(col2.DataMember)
                                                cRow.Table.Columns.Add(muDataColumn)
                                            End If

                                            If sFieldValue = String.Empty Then
                                                cRow(col2.DataMember) = DBNull.Value
                                            Else
                                                cRow(col2.DataMember) = sFieldValue
                                            End If
                                        Catch ex As Exception
                                            ' If the write fails the cell is cleared instead, so a
                                            ' partly built value is not left behind.
                                            cRow(col2.DataMember) = DBNull.Value
                                        End Try

                                    End If


                                End If

                            End If
                        Next

                    End If
                Next
            End If
            'Static Data

            cRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
            ' These fixed cells are written without column checks. A missing column raises an
            ' exception, which the outer handler throws again, and the rest of the row is not
            ' filled.
            cRow("ACTIVITY AccessorName") = cActivity.AccessorName
            cRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
            cRow("ACTIVITY ActivityId") = cActivity.ActivityId
            cRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
            cRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            ' The banner colour is stored as its integer ARGB value rather than as a Color object.
            cRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
            cRow("ACTIVITY IsCleared") = cActivity.IsCleared
            cRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
            cRow("ACTIVITY CreateDate") = cActivity.CreateDate
            cRow("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
            cRow("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
            cRow("ACTIVITY ContactCount") = cActivity.ContactCount
            cRow("ACTIVITY Duration") = cActivity.Duration
            ' Treats DurationValue as 100-nanosecond ticks: dividing by 10,000,000 gives seconds
            ' and then by 60 gives minutes. For example, 18,000,000,000 ticks gives 1,800 seconds,
            ' which is 30 minutes. The result can be fractional.
            cRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60 '-  Conv to Minutes
            cRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
            cRow("ACTIVITY EditDate") = cActivity.EditDate
            cRow("ACTIVITY EndTime") = cActivity.EndTime
            cRow("ACTIVITY EventName") = cActivity.EventName
            cRow("ACTIVITY ExternalId") = cActivity.ExternalId
            cRow("ACTIVITY HasAttachment") = cActivity.HasAttachment
            cRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
            cRow("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
            cRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
            cRow("ACTIVITY IsEvent") = cActivity.IsEvent
            cRow("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
            cRow("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
            cRow("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
            cRow("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
            cRow("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
            cRow("ACTIVITY IsPrivate") = cActivity.IsPrivate
            cRow("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless
            cRow("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent
            cRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
            cRow("ACTIVITY ListDisplayOccurTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
            cRow("ACTIVITY ListDisplayOccurEndTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)
            cRow("ACTIVITY IsTimeless") = cActivity.IsTimeless
            ' Timeless activities are pinned to the start of their day. OccurTime becomes midnight
            ' plus 1 second and OccurEndTime midnight plus 300 seconds (5 minutes). The
            ' display-time cells written just above are replaced with empty strings.
            If cActivity.IsTimeless = True Then
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
                cRow("ACTIVITY ListDisplayOccurTime") = String.Empty
                cRow("ACTIVITY ListDisplayOccurEndTime") = String.Empty
                ' The timeless branch also shifts the stored end time by one second and the start
                ' time by one minute.
                cRow("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)
                cRow("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow("ACTIVITY TimeString") = String.Empty
            Else
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                cRow("ACTIVITY ListDisplayOccurTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
                cRow("ACTIVITY ListDisplayOccurEndTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)

                ' Produces start and end times formatted for HourFormat, separated by " - ", with
                ' the duration text in square brackets. TimeString is the same text without the
                ' bracketed duration.
                cRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                cRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
            End If

            cRow("ACTIVITY Location") = cActivity.Location

            cRow("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
            cRow("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
            cRow("ACTIVITY OriginalTime") = cActivity.OriginalTime
            cRow("ACTIVITY Priority") = cActivity.Priority.ToString
            cRow("ACTIVITY PriorityId") = cActivity.PriorityId
            cRow("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId
            cRow("ACTIVITY RecurDay") = cActivity.RecurDay
            cRow("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString
            cRow("ACTIVITY RecurEndDate") = cActivity.RecurEndDate
            cRow("ACTIVITY RecurFreq") = cActivity.RecurFreq
            ' A non-zero recurrence frequency forces the recurring flag on, even when the
            ' activity's own IsRecurringEvent value written above is False.
            If cActivity.RecurFreq <> 0 Then
                cRow("ACTIVITY IsRecurringEvent") = True
            End If

            cRow("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
            cRow("ACTIVITY RecurMonth") = cActivity.RecurMonth
            cRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
            cRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

            Dim sResources As String
            ' Starts from the unassigned-resource text. The first resource replaces it and later
            ' ones are appended with a comma, so an activity with no resources shows that text.
            sResources = UnAssignedResourceText
            For Each cActivityResource In cActivity.GetActivityResourcesFromDB
                If sResources = UnAssignedResourceText Then
                    sResources = cActivityResource.Name
                Else
                    sResources = sResources & "," & cActivityResource.Name
                End If
            Next
            cRow("ACTIVITY Resources") = sResources
            cRow("ACTIVITY Regarding") = cActivity.Regarding
            cRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow("ACTIVITY ScheduledWith") = sM
            cRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
            cRow("ACTIVITY SourceId") = cActivity.SourceId.ToString
            cRow("ACTIVITY StartTime") = cActivity.StartTime
            ' Week numbers use the Gregorian calendar with weeks starting on Monday and the
            ' FirstDay rule. Under that rule, 1 January is always in week 1. For example, if 1
            ' January is a Wednesday, Monday 6 January starts week 2.
            Dim c As System.Globalization.Calendar = New System.Globalization.GregorianCalendar
            cRow("ACTIVITY StartTimeWeek") = c.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            ' Both week and month come from OccurTime, not from StartTime, which for timeless
            ' activities is the shifted value written above.
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

            cRow("ACTIVITY Type") = cActivity.Type.ToString
            cRow("ACTIVITY TypeId") = cActivity.TypeId
            cRow("ACTIVITY TypeImage") = cActivity.TypeImage.ToString
            cRow("ACTIVITY TypeName") = cActivity.TypeName
            cRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

            Try
                ' Details are stored as plain text converted through the RichTextBox. The icon
                ' flag is True only when that text is non-empty. If conversion fails, both cells
                ' keep whatever they held before.
                cRow("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
                If cRow.Table.Columns("ACTIVITY DetailsIcon") Is Nothing = False Then
                    If cRow("ACTIVITY Details") = String.Empty Then
                        cRow("ACTIVITY DetailsIcon") = False
                    Else
                        cRow("ACTIVITY DetailsIcon") = True
                    End If
                End If
            Catch ex As Exception
                'Do Nothing
            End Try

            Try
                ' Project fields go to columns named after the managed entity's name, a space, and
                ' the field's display name. Only columns that already exist and fields with a
                ' non-null value are written.
                If ProjectSubEntity Is Nothing = False And EntityManagerProject Is Nothing = False Then
                    For Each customEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManagerProject.GetCustomEntityFieldDescriptors()

                        If cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & customEntityFieldDescriptor.DisplayName) Is Nothing = False Then
                            If customEntityFieldDescriptor.GetValue(ProjectSubEntity) Is Nothing = False Then
                                Try
                                    ' Long-string fields are converted from RTF to plain text.
                                    ' Other types are stored as returned. A failure on one field
                                    ' is ignored and the next field is still tried.
                                    If customEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.LongString Then
                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & customEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(customEntityFieldDescriptor.GetValue(ProjectSubEntity), RTFBox)
                                    Else
                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & customEntityFieldDescriptor.DisplayName) = customEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                    End If

                                Catch ex As Exception
                                    'Do Nothing
                                End Try
                            End If
                        End If

                    Next
                End If

            Catch ex As Exception

            End Try

            Try
                ' Unlike the project block, these fields are written without checking that the
                ' column exists. A missing column throws inside the inner Try and that field is
                ' skipped.
                If ActivityEntendedSubEntity Is Nothing = False And EntityManagerActivityEntended Is Nothing = False Then
                    For Each customEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors()
                        If customEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing = False Then
                            Try
                                If customEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.LongString Then
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & customEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(customEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity), RTFBox)
                                Else
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & customEntityFieldDescriptor.DisplayName) = customEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                End If

                            Catch ex As Exception
                                'Do Nothing
                            End Try

                        End If

                    Next
                End If

            Catch ex As Exception

            End Try

            'Opportunity
            Try
                If lPullOpportunities = True Then
                    Dim cOpportunities As Act.Framework.Opportunities.OpportunityList

                    ' Only the first opportunity in the returned list is copied into the row,
                    ' through the opportunity row filler with every flag set to True. Null or
                    ' empty lists leave the opportunity cells untouched.
                    cOpportunities = GetOpportunities(HostFramework, cActivity)
                    If Not cOpportunities Is Nothing Then
                        If cOpportunities.Count > 0 Then
                            Opportunities.PopulateOpportunityRowGridExMutable(HostFramework, cRow, cOpportunities(0), m_Grid, "", RTFBox, True, True, True, True, True, True, True)
                        End If
                    End If
                End If


            Catch ex As Exception
                'Do Nothing
            End Try

            'HISTORY
            Try
                If lPullHistories = True Then
                    ' Only the first history linked to the activity is used. The list is fetched a
                    ' second time to read that first entry.
                    If HostFramework.Histories.GetHistories(cActivity).Count > 0 Then

                        Dim cHistory2 As Act.Framework.Histories.History

                        cHistory2 = HostFramework.Histories.GetHistories(cActivity)(0)
                        ' These named history cells are written without column checks. A missing
                        ' column ends the history stage, and the error is logged by the Catch
                        ' below.
                        cRow("HISTORY Type") = cHistory2.HistoryType.ClearType.ToString
                        cRow("HISTORY Type Description") = cHistory2.HistoryType.Description
                        cRow("HISTORY Details") = RTF.ConvertRTFtoTXT(cHistory2.Details, RTFBox)
                        cRow("HISTORY CreateDate") = cHistory2.CreateDate
                        cRow("HISTORY CreateUserName") = cHistory2.CreateUserName
                        cRow("HISTORY Regarding") = RTF.ConvertRTFtoTXT(cHistory2.Regarding, RTFBox)

                        For Each customEntityFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                            If cRow.Table.Columns("HISTORY " & customEntityFieldDescriptor.DisplayName) Is Nothing = False Then
                                ' Fields named "Details" are always converted from RTF, whatever
                                ' their type. "Size" is stored as text. Only history columns that
                                ' already exist in the table are written.
                                If customEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.LongString Or customEntityFieldDescriptor.DisplayName = "Details" Then
                                    cRow("HISTORY " & customEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(customEntityFieldDescriptor.GetValue(cHistory2), RTFBox)
                                ElseIf customEntityFieldDescriptor.DisplayName = "Size" Then
                                    cRow("HISTORY " & customEntityFieldDescriptor.DisplayName) = customEntityFieldDescriptor.GetValue(cHistory2).ToString
                                Else
                                    cRow("HISTORY " & customEntityFieldDescriptor.DisplayName) = customEntityFieldDescriptor.GetValue(cHistory2)
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' History failures are logged under this tag rather than thrown, so a history
                ' problem does not stop the row from being completed.
                LogError.Write(ex, "GetGridexColumnText:Visible:HISTORY")
            End Try


            ' Commits the edits started by BeginEdit. It runs only when no exception escaped the
            ' stages above.
            cRow.EndEdit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
