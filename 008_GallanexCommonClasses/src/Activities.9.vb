' Copies one scheduled activity into a DataRow bound to a GridEX grid, so that each activity shows
' as a row with its status, times, contacts, resources and related records. The single shared
' method opens the row for editing and works out an invitation summary from every instance of the
' activity. It then fills optional contact columns driven by the grid's visible columns, then the
' fixed ACTIVITY columns, and then project, extended-activity, opportunity and history columns.
' The caller supplies the row, the activity, a RichTextBox used for RTF to text conversion, and
' any sub-entities with their managers. The row is committed with EndEdit only when no step has
' rethrown an error.
#Region "Imports"

Imports System.Data


Imports Microsoft.Win32

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Globalization

Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Activities.ActivityBase
Imports Act.Framework.ActivityResources
Imports Act.Framework.Reflection
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActMailLib

Imports Gallanex.Common.Classes.MailDefinitions
Imports Janus.Windows.GridEX
Imports Janus.Data

Imports Act.UI
Imports Act.Framework
Imports Act.Framework.ActCSDB

Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views
Imports Act.Framework.Notifications
Imports Gallanex.Common.Reports
Imports Gallanex.Common.Exceptions
Imports Gallanex.Common.Forms
Imports Gallanex.Common.Launchers

#End Region ' Imports

Partial Public Class Activities

#Region "xPopulateActivityRowGridExV5"

    ''' <summary>
    ''' Callers must pass a row whose table already holds the fixed ACTIVITY columns written below.
    ''' Optional columns such as ACTActivity, ActivityStatus and the HISTORY ones are checked before
    ''' use. The three Boolean flags switch on the per-contact, opportunity and history lookups, and
    ''' each sub-entity pair is used only when both its members are non-null.
    ''' </summary>
    Public Shared Sub xxxPopulateActivityRowGridExV5(ByRef HostApplication As Act.UI.ActApplication, _
                            ByVal HostFramework As Act.Framework.ActFramework, _
                            ByRef cRow As DataRow, _
                            ByRef cActivity As Activity, _
                            ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                            ByVal ProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                            ByVal EntityManagerProject As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                            ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                            ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                            ByVal RTFBox As System.Windows.Forms.RichTextBox, _
                            ByVal HourFormat As Integer, _
                            ByVal lPullContactFields As Boolean, _
                            ByVal lPullOpportunities As Boolean, _
                            ByVal lPullHistories As Boolean)

        ' Any exception not swallowed by an inner handler reaches the final catch and is rethrown,
        ' and in that case EndEdit is not reached.
        Try

            ' Opening an edit lets all the column writes below land as one change, which is
            ' applied when EndEdit runs at the end.
            cRow.BeginEdit()

            ' ACTActivity and ActivityStatus are optional columns, and each is written only when
            ' the table defines it.
            If cRow.Table.Columns("ACTActivity") Is Nothing = False Then
                cRow("ACTActivity") = cActivity
            End If

            If cRow.Table.Columns("ActivityStatus") Is Nothing = False Then
                ' Zero is the default status. It stays when the logged user is the only
                ' participant, when there is at most one contact, or when only one instance is
                ' found.
                cRow("ActivityStatus") = 0
                If cActivity.IsLoggedUserOnlyParticipant = False And cActivity.ContactCount > 1 Then

                    Dim colActs As ActivityList = Nothing
                    ' Fetches every instance of this activity by its id. The checks below compare
                    ' the status counts with Count minus one.
                    colActs = GetActivityListByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.AllInstances)
                    Dim intNumberOfInstances As Integer = colActs.Count - 1
                    Dim intActivityStatus As Integer = 0

                    If colActs.Count > 1 Then

                        Dim intInvitationStatusNotANswered As Integer = 0
                        Dim intInvitationStatusAccepted As Integer = 0
                        Dim intInvitationStatusUnknown As Integer = 0
                        Dim intInvitationStatusDeclined As Integer = 0
                        Dim lInvitationStatusNonNotANswered As Boolean = False
                        Dim lInvitationStatusNonAccepted As Boolean = False
                        Dim lInvitationStatusNonUnknown As Boolean = False
                        Dim lInvitationStatusNonDeclined As Boolean = False
                        Dim lMultipleInvitationStatuses As Boolean = False

                        ' Tallies the invitation status of each instance. Statuses other than
                        ' these four are not counted.
                        For Each cMatchActivity As Activity In colActs
                            Select Case cMatchActivity.InvitationStatus
                                Case ActivityInvitationStatus.NotAnswered : intInvitationStatusNotANswered = intInvitationStatusNotANswered + 1
                                Case ActivityInvitationStatus.Accepted : intInvitationStatusAccepted = intInvitationStatusAccepted + 1
                                Case ActivityInvitationStatus.Unknown : intInvitationStatusUnknown = intInvitationStatusUnknown + 1
                                Case ActivityInvitationStatus.Declined : intInvitationStatusDeclined = intInvitationStatusDeclined + 1
                            End Select
                        Next

                        'take into account that it could have been deleted for logged in user from all instances
                        intInvitationStatusNotANswered = intInvitationStatusNotANswered - 1

                        'Check to see if all are scheduled with one contact
                        'Check all have answered

                        If intNumberOfInstances = intInvitationStatusNotANswered Then
                            ' Status 1 means every counted instance is still not answered. For
                            ' example, 3 instances that are all NotAnswered give instances = 2 and
                            ' NotAnswered = 3 - 1 = 2, so this first test matches.
                            intActivityStatus = 1

                        ElseIf intNumberOfInstances = intInvitationStatusDeclined Then
                            ' Status 2 means the declined count equals Count minus one. For
                            ' example, 3 instances with 1 NotAnswered and 2 Declined give
                            ' NotAnswered 0 and Declined 2.
                            intActivityStatus = 2

                        ElseIf intInvitationStatusNotANswered > 0 And intInvitationStatusAccepted = 0 And intInvitationStatusUnknown = 0 Then
                            ' Status 3 means some are still unanswered and none are accepted or
                            ' unknown. For example, 4 instances with 3 NotAnswered and 1 Declined
                            ' give NotAnswered 2 against instances 3.
                            intActivityStatus = 3

                        ElseIf intInvitationStatusNotANswered > 0 And (intInvitationStatusAccepted <> 0 Or intInvitationStatusUnknown <> 0) Then
                            ' Status 4 means a mix of unanswered with accepted or unknown. For
                            ' example, 4 instances with 2 NotAnswered, 1 Accepted and 1 Declined
                            ' give NotAnswered 1 and Accepted 1.
                            intActivityStatus = 4

                        ElseIf intInvitationStatusDeclined > 0 And (intInvitationStatusAccepted <> 0 Or intInvitationStatusUnknown <> 0) Then
                            ' Status 5 can only be reached with NotAnswered at zero or below,
                            ' because the two branches above already take every case where
                            ' NotAnswered is above zero.
                            intActivityStatus = 5

                        ElseIf intNumberOfInstances = intInvitationStatusAccepted + intInvitationStatusUnknown Then
                            ' Status 6 means accepted plus unknown equals Count minus one. For
                            ' example, 3 instances with 1 NotAnswered and 2 Accepted give
                            ' NotAnswered 0 and a sum of 2.
                            intActivityStatus = 6

                        Else
                            ' Combinations that match none of the tests above fall back to 0.
                            intActivityStatus = 0
                        End If

                        cRow("ActivityStatus") = intActivityStatus
                    End If
                End If
            End If

            ' Builds a list of contact display names separated by a comma and a space, used later
            ' for ScheduledWith. An activity with no contacts leaves it empty.
            Dim sbActivityContacts As String = String.Empty
            For Each cActContact As ActivityContact In cActivity.ActivityContacts
                If sbActivityContacts = String.Empty Then
                    sbActivityContacts = cActContact.DisplayName
                Else
                    sbActivityContacts = sbActivityContacts + ", " & cActContact.DisplayName
                End If
            Next

            ' For each visible grid column, values are gathered from every activity contact.
            ' sValue is reset for each column, so several contacts' values build up in one cell.
            If lPullContactFields = True Then
                For Each cColumn As GridEXColumn In GridEx.RootTable.Columns
                    If cColumn.Visible = True Then

                        Dim sValue As String = String.Empty
                        For Each cActContact As ActivityContact In cActivity.ActivityContacts

                            ' The DataMember prefix picks the source: FLD_CUSTOM for related
                            ' lists, WEB_SERVICE for a postal-code check, and CONTACT for a field
                            ' descriptor held in the column Tag. Columns with any other prefix are
                            ' left alone.
                            If cColumn.DataMember.ToString.StartsWith("FLD_CUSTOM ") = True Then
                                ' Loads the full contact record from the activity contact key,
                                ' once per contact, as every branch does.
                                Dim cContact As Contact = GetCurrentContact(HostApplication, HostFramework, cActContact.Key.ToString(), False)

                                ' The text after the prefix, upper-cased, selects the list; for
                                ' example, a DataMember of FLD_CUSTOM Groups yields GROUPS. Names
                                ' are joined with a bare comma, and an unmatched suffix adds
                                ' nothing.
                                Select Case cColumn.DataMember.Substring("FLD_CUSTOM ".Length).ToUpper
                                    Case "GROUPS"
                                        For Each GroupContact As Group In HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing)
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + GroupContact.Name
                                        Next
                                    Case "COMPANIES"
                                        For Each CompContact As Company In HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing)
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + CompContact.Name
                                        Next
                                    Case "ACTIVITIES"
                                        For Each ActContact As Activity In HostFramework.Activities.GetActivitiesForContact(cContact, FirstInstanceRestriction.NoRestriction)
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + ActContact.Type.ToString
                                        Next
                                    Case "HISTORIES"
                                        For Each HistContact As History In HostFramework.Histories.GetHistories(Nothing, cContact)
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + HistContact.Regarding
                                        Next
                                    Case "NOTES"
                                        For Each NoteContact As Note In HostFramework.Notes.GetNotes(Nothing, cContact)
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + NoteContact.NoteText
                                        Next
                                End Select

                                ' The cell is rewritten after each contact with the running value,
                                ' so the last write holds every contact's entries. Write failures,
                                ' such as a missing column, are ignored.
                                Try
                                    If sValue = String.Empty Then
                                        cRow(cColumn.DataMember) = DBNull.Value
                                    Else
                                        cRow(cColumn.DataMember) = sValue
                                    End If
                                Catch ex As Exception
                                End Try
                            ElseIf cColumn.DataMember.ToString.StartsWith("WEB_SERVICE ") = True Then
                                Try
                                    Dim cContact As Contact = GetCurrentContact(HostApplication, HostFramework, cActContact.Key.ToString(), False)
                                    Dim sPostCode As String = String.Empty
                                    ' Reads the business postal code by its table-qualified field
                                    ' name through the MutableEntity field indexer.
                                    sPostCode = CType(CType(cContact, MutableEntity).Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True), String)
                                    ' A missing postal code gives "n/a". A present one gives
                                    ' "none" while lws_Gallanex is False, and otherwise leaves
                                    ' sValue as it was.
                                    If Not sPostCode Is Nothing And sPostCode Is String.Empty = False Then
                                        If lws_Gallanex = False Then
                                            sValue = "none"
                                        End If
                                    Else
                                        sValue = "n/a"
                                    End If

                                    ' An empty result stores DBNull rather than an empty string,
                                    ' the same as the other branches.
                                    If sValue = String.Empty Then
                                        cRow(cColumn.DataMember) = DBNull.Value
                                    Else
                                        Try
                                            cRow(cColumn.DataMember) = sValue
                                        Catch ex As Exception
                                        End Try
                                    End If

                                Catch ex As Exception
                                    ' Errors while reading the contact go to the outer handler,
                                    ' which rethrows them, so EndEdit does not run.
                                    Throw ex
                                End Try

                            ElseIf cColumn.DataMember.ToString.StartsWith("CONTACT ") = True Then
                                ' The column Tag must hold a ContactFieldDescriptor; columns
                                ' without one are skipped.
                                Dim cContactField As ContactFieldDescriptor = CType(cColumn.Tag, ContactFieldDescriptor)
                                If Not cContactField Is Nothing Then
                                    Dim cContact As Contact = GetCurrentContact(HostApplication, HostFramework, cActContact.Key.ToString(), False)

                                    ' Date values are written as they are and replace any earlier
                                    ' contact's value, so with several contacts the last one wins.
                                    If cContactField.ACTFieldType = DataType.Date Then
                                        Try
                                            cRow(cColumn.DataMember) = cContactField.GetValue(cContact)
                                        Catch ex As Exception
                                        End Try

                                    ElseIf cContactField.ACTFieldType = DataType.Number Then
                                        Try
                                            ' When the table lacks this column, a Decimal column
                                            ' is added so the number can be stored. As with dates,
                                            ' the last contact's value is the one that stays.
                                            If cRow.Table.Columns(cColumn.DataMember) Is Nothing = True Then
                                                Dim cNewColumn As New DataColumn(cColumn.DataMember, Type.GetType("System.Decimal"))
                                                cRow.Table.Columns.Add(cNewColumn)
                                            End If
                                            cRow(cColumn.DataMember) = cContactField.GetValue(cContact)
                                        Catch ex As Exception

                                        End Try
                                    Else

                                        ' Other field types are joined as text across contacts
                                        ' with a bare comma, and a null value still adds a
                                        ' separator. For example, contacts giving A, nothing and C
                                        ' produce A,,C.
                                        Dim strValue As String = CType(cContactField.GetValue(cContact), String)
                                        If strValue Is Nothing = False Then
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + cContactField.GetValue(cContact).ToString
                                        Else
                                            sValue = sValue + IIf(sValue = String.Empty, "", ",") + String.Empty
                                        End If


                                        Try
                                            ' A missing column is added with the default String
                                            ' type. If the write still fails, the cell falls back
                                            ' to DBNull.
                                            If cRow.Table.Columns(cColumn.DataMember) Is Nothing = True Then
                                                Dim cNewColumn As New DataColumn(cColumn.DataMember)
                                                cRow.Table.Columns.Add(cNewColumn)
                                            End If

                                            If sValue = String.Empty Then
                                                cRow(cColumn.DataMember) = DBNull.Value
                                            Else
                                                cRow(cColumn.DataMember) = sValue
                                            End If
                                        Catch ex As Exception
                                            cRow(cColumn.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' From here the fixed ACTIVITY columns are written without checking that they exist,
            ' so the table must define each one or the outer handler rethrows.
            cRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith

            ' The time-zone column is set to zero on every call rather than read from the
            ' activity.
            cRow("ACTIVITY TimEZone") = 0

            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow("ACTIVITY CreateDate") = cActivity.CreateDate
            cRow("ACTIVITY ContactCount") = cActivity.ContactCount

            cRow("ACTIVITY Date") = cActivity.OccurTime

            Try
                ' Details are stored as plain text, converted through the supplied RichTextBox. If
                ' the conversion fails, both the text and the icon flag are skipped.
                cRow("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)

                If cRow.Table.Columns("ACTIVITY DetailsIcon") Is Nothing = False Then
                    ' The icon flag is True whenever the converted details are non-empty.
                    If cRow("ACTIVITY Details") = String.Empty Then
                        cRow("ACTIVITY DetailsIcon") = False
                    Else
                        cRow("ACTIVITY DetailsIcon") = True
                    End If
                End If
            Catch ex As Exception

            End Try

            cRow("ACTIVITY Duration") = cActivity.Duration
            ' Divides the raw duration value by 10,000,000 and then by 60; for example,
            ' 18,000,000,000 becomes 30.
            cRow("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
            cRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp

            cRow("ACTIVITY EditDate") = cActivity.EditDate
            cRow("ACTIVITY EndTime") = cActivity.EndTime

            cRow("ACTIVITY HasAttachment") = cActivity.HasAttachment

            cRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString

            cRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
            cRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed

            cRow("ACTIVITY IsCleared") = cActivity.IsCleared
            cRow("ACTIVITY Cleared") = cActivity.IsCleared

            cRow("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged

            cRow("ACTIVITY IsPrivate") = cActivity.IsPrivate
            cRow("ACTIVITY Private") = cActivity.IsPrivate

            cRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes

            cRow("ACTIVITY IsTimeless") = cActivity.IsTimeless
            ' Timeless activities get fixed times within their own day, from 00:00:01 to 00:05:00,
            ' and the label TimeLess in place of formatted times.
            If cActivity.IsTimeless Then
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
                cRow("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)
                cRow("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow("ACTIVITY TimeString") = "TimeLess"
            Else
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                ' Builds text in the form start - end [duration], with each time passed through
                ' GetFormattedTime using the caller's HourFormat. The TimeString column below is
                ' the same text without the duration.
                cRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                cRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
            End If

            cRow("ACTIVITY Location") = cActivity.Location
            cRow("ACTIVITY OriginalTime") = cActivity.OriginalTime

            cRow("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId

            cRow("ACTIVITY Regarding") = cActivity.Regarding

            ' Recurringspec is set only for recurring activities; otherwise the cell keeps
            ' whatever it held before.
            If cActivity.RecurSpec.Period <> ActivityRecurPeriod.None Then
                cRow("ACTIVITY Recurringspec") = cActivity.RecurSpec.ToString
            End If

            cRow("ACTIVITY Recurring") = Not cActivity.RecurSpec.Period = ActivityRecurPeriod.None

            ' Starts from the unassigned text, which the first resource name replaces, and later
            ' names are appended with a comma. With no resources, the unassigned text stays.
            Dim sResource As String = UnAssignedResourceText
            For Each cActivityResource As ActivityResource In cActivity.GetActivityResourcesFromDB
                If sResource = UnAssignedResourceText Then
                    sResource = cActivityResource.Name
                Else
                    sResource = sResource & "," & cActivityResource.Name
                End If
            Next
            cRow("ACTIVITY Resources") = sResource

            cRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow("ACTIVITY ScheduledWith") = sbActivityContacts
            cRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany

            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt

            Dim cCalendar As New GregorianCalendar
            cRow("ACTIVITY StartTime") = cActivity.StartTime
            ' Weeks start on Monday, and week 1 is the one that holds January 1. For example, if
            ' January 1 is a Wednesday, Monday January 6 starts week 2.
            cRow("ACTIVITY StartTimeWeek") = cCalendar.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

            cRow("ACTIVITY Time") = cActivity.StartTime
            cRow("ACTIVITY TypeName") = cActivity.TypeName

            Try
                ' Project fields go to columns named by the managed entity name, a space and the
                ' field's display name. They are written only when that column exists and the
                ' value is non-null, and long text is converted from RTF.
                If ProjectSubEntity Is Nothing = False And EntityManagerProject Is Nothing = False Then
                    For Each ProjectEntityFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerProject.GetCustomEntityFieldDescriptors()
                        If cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & ProjectEntityFieldDescriptor.DisplayName) Is Nothing = False AndAlso ProjectEntityFieldDescriptor.GetValue(ProjectSubEntity) Is Nothing = False Then
                            ' Each field has its own handler, so one bad value skips only that
                            ' field.
                            Try
                                If ProjectEntityFieldDescriptor.ACTFieldType = DataType.LongText Then
                                    cRow(EntityManagerProject.ManagedEntity.Name & " " & ProjectEntityFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(ProjectEntityFieldDescriptor.GetValue(ProjectSubEntity), RTFBox)
                                Else
                                    cRow(EntityManagerProject.ManagedEntity.Name & " " & ProjectEntityFieldDescriptor.DisplayName) = ProjectEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            Try
                ' Extended activity fields use the same column naming and RTF handling but have no
                ' column check. A missing column fails inside the per-field handler and is
                ' ignored.
                If ActivityEntendedSubEntity Is Nothing = False And EntityManagerActivityEntended Is Nothing = False Then
                    For Each ActivityEntendedFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors()
                        If ActivityEntendedFieldDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing = False Then
                            Try

                                If ActivityEntendedFieldDescriptor.ACTFieldType = DataType.LongText Then
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & ActivityEntendedFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(ActivityEntendedFieldDescriptor.GetValue(ActivityEntendedSubEntity), RTFBox)
                                Else
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & ActivityEntendedFieldDescriptor.DisplayName) = ActivityEntendedFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            ' An exception anywhere in this block stops the remaining opportunity columns without
            ' any report.
            Try
                If lPullOpportunities = True Then
                    ' Only the first linked opportunity is used. Its values fill visible columns
                    ' whose Tag is a MutableEntityFieldDescriptor, read through late-bound calls
                    ' on the Tag.
                    Dim colOpportunityTIEs As OpportunityList = GetOpportunities(HostFramework, cActivity)
                    If Not colOpportunityTIEs Is Nothing Then
                        If colOpportunityTIEs.Count > 0 Then
                            For Each cColumn As GridEXColumn In GridEx.RootTable.Columns
                                If cColumn.Visible = True Then
                                    If TypeOf cColumn.Tag Is MutableEntityFieldDescriptor Then

                                        If cColumn.Tag.ACTFieldType = DataType.LongText Then
                                            cRow(cColumn.DataMember) = RTF.ConvertRTFtoTXT(cColumn.Tag.GetValue(colOpportunityTIEs(0)), RTFBox)
                                        Else
                                            cRow(cColumn.DataMember) = cColumn.Tag.GetValue(colOpportunityTIEs(0))
                                        End If


                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                ' Only the first history linked to the activity is copied. The list is fetched
                ' once for the count and again for the item.
                If lPullHistories = True AndAlso HostFramework.Histories.GetHistories(cActivity).Count > 0 Then
                    Dim cHistory As History = HostFramework.Histories.GetHistories(cActivity)(0)
                    cRow("HISTORY Type") = cHistory.HistoryType.ClearType.ToString
                    cRow("HISTORY Type Description") = cHistory.HistoryType.Description
                    cRow("HISTORY Details") = RTF.ConvertRTFtoTXT(cHistory.Details, RTFBox)
                    cRow("HISTORY CreateDate") = cHistory.CreateDate
                    cRow("HISTORY CreateUserName") = cHistory.CreateUserName
                    cRow("HISTORY Regarding") = RTF.ConvertRTFtoTXT(cHistory.Regarding, RTFBox)

                    'Hook Custom Fields (EP 280 fix)
                    Dim cHistnFldDscr As HistoryFieldDescriptor
                    ' Every history field with a matching HISTORY column is copied too, which
                    ' rewrites any fixed HISTORY column above that has the same name. Long text
                    ' and the Details field are converted from RTF, and Size is stored as its
                    ' string form.
                    For Each cHistnFldDscr In HostFramework.Histories.GetFieldDescriptors()
                        If cRow.Table.Columns("HISTORY " & cHistnFldDscr.DisplayName) Is Nothing = False Then

                            If cHistnFldDscr.ACTFieldType = DataType.LongText Or cHistnFldDscr.DisplayName = "Details" Then
                                cRow("HISTORY " & cHistnFldDscr.DisplayName) = RTF.ConvertRTFtoTXT(cHistnFldDscr.GetValue(cHistory), RTFBox)
                            Else
                                If cHistnFldDscr.DisplayName = "Size" Then
                                    cRow("HISTORY " & cHistnFldDscr.DisplayName) = cHistnFldDscr.GetValue(cHistory).ToString
                                Else
                                    cRow("HISTORY " & cHistnFldDscr.DisplayName) = cHistnFldDscr.GetValue(cHistory)
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ' History failures are logged rather than rethrown, so the row is still committed.
                LogError.Write(ex, "GetGridexColumnText:Visible:HISTORY")
            End Try
            ' Commits all pending column values in one step. It runs only when nothing above was
            ' rethrown.
            cRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region ' xPopulateActivityRowGridExV5


End Class
