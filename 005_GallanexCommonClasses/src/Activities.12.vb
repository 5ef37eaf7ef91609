' Fills one grid DataRow with the values of a single activity from the Act framework, so that a
' Janus GridEX grid bound to the row's table can show it. A single shared routine does the work in
' a fixed sequence: it works out a combined invitation status, joins the names of the activity's
' contacts, optionally pulls contact-level values for each visible grid column, copies the
' activity's own fields, and fills columns from two custom sub-entities. It then optionally copies
' values from the first linked opportunity and the first history. Rich text from any of these
' sources goes through the same RTF, HTML and span-to-text conversions before it is stored. Column
' names follow a "PREFIX Name" pattern that the grid's DataMember values must match.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework.Extensions
Imports Act.UI.Core
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.StringTools

Partial Public Class Activities

#Region "Populate ActivityRow GridExV5"

    ''' <summary>
    ''' The caller owns the row and its table and must already have created the fixed "ACTIVITY ..."
    ''' and "ACTIVITY ..."-style columns written unconditionally below. The three Boolean flags
    ''' switch the contact, opportunity and history sections on or off, and HourFormat is passed
    ''' straight to DateString.GetFormattedTime. Either sub-entity may be Nothing together with its
    ''' manager, and that section is then skipped. RTFBox is only handed to RTF.ConvertRTFtoTXT for
    ''' conversions.
    ''' </summary>
    Public Shared Sub xxxPopulateActivityRowGridExV5(ByRef HostApplication As ActApplication, HostFramework As ActFramework, ByRef cRow As DataRow, ByRef cActivity As Activity, GridEx As GridEX, ProjectSubEntity As CustomSubEntityGallanex, EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), ActivityEntendedSubEntity As CustomSubEntityGallanex, EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), RTFBox As RichTextBox, HourFormat As Integer, lPullContactFields As Boolean, lPullOpportunities As Boolean, lPullHistories As Boolean)

        ' Any exception that escapes the inner handlers is rethrown to the caller, so a failure on
        ' one of the unguarded column writes stops the rest of the row.
        Try

            ' 20140305 performace, minor performace upgrade, tested as noticeable
            cRow.BeginEdit()

            ' The Activity object itself is stored, not a copy of its fields, so a grid column of
            ' this name can give the caller the live object for the row.
            If cRow.Table.Columns("ACTActivity") IsNot Nothing Then
                cRow("ACTActivity") = cActivity
            End If

            ' *** find Activity status
            If cRow.Table.Columns("ActivityStatus") IsNot Nothing Then
                ' The default of 0 stays in place when the current user is the only participant,
                ' when there is at most one contact, or when the lookup returns at most one
                ' instance.
                cRow("ActivityStatus") = 0
                If cActivity.IsLoggedUserOnlyParticipant = False And cActivity.ContactCount > 1 Then
                    Dim acu As ActivityList = Nothing
                    ' Both first and later instances are requested, so the list holds one entry
                    ' per participant's copy of the activity. The total used for comparison is the
                    ' list count less one.
                    acu = Activities.GetActivityListByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.Both)
                    Dim intActivityCountTotal As Integer = acu.Count - 1
                    Dim intActivityStatus As Integer = 0
                    If acu.Count > 1 Then
                        Dim intCountPending As Integer = 0
                        Dim intCountDecline As Integer = 0
                        Dim intCountPostPone As Integer = 0
                        Dim intCountAcknowledge As Integer = 0
                        ' Only four invitation states are counted. Any other status falls through
                        ' the Select Case True and is counted nowhere, so the four counters can
                        ' add up to less than the list count.
                        For Each lacu As Activity In acu
                            Select Case True
                                Case lacu.InvitationStatus = ActivityInvitationStatus.Pending
                                    intCountPending += 1
                                Case lacu.InvitationStatus = ActivityInvitationStatus.Declined
                                    intCountDecline += 1
                                Case lacu.InvitationStatus = ActivityInvitationStatus.PostPoned
                                    intCountPostPone += 1
                                Case lacu.InvitationStatus = ActivityInvitationStatus.Acknowledged
                                    intCountAcknowledge += 1
                            End Select
                        Next
                        ' One pending entry is taken off before comparing, matching the one taken
                        ' off the total. Example: 4 instances, 3 pending and 1 acknowledged gives
                        ' a total of 3 and a pending count of 2, so neither "all" case matches.
                        ' Pending is above zero with no declines or postponements, which gives
                        ' Tentative.
                        intCountPending = intCountPending - 1
                        ' Select Case True takes the first case that holds, so the order decides
                        ' the result when several hold. For example, the all-pending test must
                        ' come before the pending-with-no-declines test, or all-pending activities
                        ' would show as Tentative.
                        Select Case True
                            Case intActivityCountTotal = intCountPending ' All Pending
                                intActivityStatus = App.ActivityStatus.Open
                                Exit Select
                            Case intActivityCountTotal = intCountAcknowledge
                                intActivityStatus = App.ActivityStatus.Accepted
                                Exit Select
                            Case intCountPending > 0 And intCountDecline = 0 And intCountPostPone = 0
                                intActivityStatus = App.ActivityStatus.Tentative
                                Exit Select
                            Case intCountPending > 0 And (intCountDecline <> 0 Or intCountPostPone <> 0)
                                intActivityStatus = App.ActivityStatus.Unconfirmed
                                Exit Select
                            Case intCountAcknowledge > 0 And (intCountDecline <> 0 Or intCountPostPone <> 0)
                                intActivityStatus = App.ActivityStatus.SomeResourcesBusy
                                Exit Select
                            ' Example: 3 instances, 2 declined and 1 postponed with nothing
                            ' pending or acknowledged. The total of 2 equals 2 + 0 but the
                            ' comparison also needs the third, so only the matching sum reaches
                            ' Busy. Otherwise the Case Else stores 0.
                            Case intActivityCountTotal = intCountDecline + intCountPostPone
                                intActivityStatus = App.ActivityStatus.Busy
                                Exit Select

                            Case Else
                                intActivityStatus = 0
                        End Select


                        cRow("ActivityStatus") = intActivityStatus
                    End If

                End If
            End If

            ' *** find contacts
            Dim acs1 As String = String.Empty
            ' Display names are joined with a comma and a space in the order ActivityContacts
            ' returns them, for example "Ann Lee, Bob Ray". An activity with no contacts leaves
            ' the empty string, which is written to ScheduledWith further down.
            For Each ac As ActivityContact In cActivity.ActivityContacts
                If acs1 = String.Empty Then
                    acs1 = ac.DisplayName
                Else
                    acs1 = acs1 & ", " & ac.DisplayName
                End If
            Next

            ' The outer loop walks visible grid columns and the inner loop walks the activity's
            ' contacts. Values gathered for several contacts therefore accumulate in one string
            ' per column, and the cell is rewritten after each contact.
            If lPullContactFields = True Then
                ' *** Get Contact Fields for this Activity, per the Gridex Columns we requested (from the record screen or PAR)
                For Each cGridColumn As GridEXColumn In GridEx.RootTable.Columns
                    If cGridColumn.Visible = True Then
                        Dim cValueToDisplay As String = String.Empty 'imports just this one, could have more dup now
                        '   *** Find Contact Field values per Activity selected
                        For Each ac As ActivityContact In cActivity.ActivityContacts
                            ' DataMember values beginning with "FLD_CUSTOM " select a related list
                            ' by the text after that prefix, compared in upper case. Each contact
                            ' is loaded again for every column through GetCurrentContact.
                            If cGridColumn.DataMember.ToString.StartsWith("FLD_CUSTOM ") Then  ' *** Puke Field
                                Dim currentTabContact As Contact = Nothing
                                currentTabContact = GetCurrentContact(HostApplication, HostFramework, ac.Key.ToString, False)
                                ' Each case appends one item per related record, comma-separated
                                ' with no space: group names, company names, activity type names,
                                ' history Regarding texts or note texts. An unmatched suffix adds
                                ' nothing.
                                Select Case cGridColumn.DataMember.ToUpper.Substring("FLD_CUSTOM ".Length)
                                    Case "GROUPS"
                                        For Each acf As Group In HostFramework.Groups.GetGroupsByStaticContact(currentTabContact)
                                            cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & acf.Name
                                        Next
                                    Case "COMPANIES"
                                        For Each acf As Company In HostFramework.Companies.GetCompaniesByStaticContact(currentTabContact)
                                            cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & acf.Name
                                        Next
                                    Case "ACTIVITIES"
                                        For Each acf As Act.Framework.Activities.Activity In HostFramework.Activities.GetActivitiesForContact(currentTabContact, Act.Framework.Activities.FirstInstanceRestriction.NotSpecified)
                                            cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & acf.Type.ToString
                                        Next
                                    Case "HISTORIES"
                                        ' A one-element sort array is filled from the ArrayList,
                                        ' so histories come back in ascending CREATE_DATE order
                                        ' and their Regarding texts are joined in that order.
                                        Dim arrSorted(0) As HistorySortCriteria
                                        Dim sortCrit As New ArrayList
                                        Dim vhistoryField As HistoryFieldDescriptor = Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                                        Dim vsort As HistorySortCriteria = New HistorySortCriteria(vhistoryField, System.ComponentModel.ListSortDirection.Ascending)
                                        sortCrit.Add(vsort)
                                        sortCrit.CopyTo(arrSorted)
                                        For Each acf As History In HostFramework.Histories.GetHistories(arrSorted, currentTabContact)
                                            cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & acf.Regarding
                                        Next
                                    Case "NOTES"
                                        For Each acf As Note In HostFramework.Notes.GetNotes(Nothing, currentTabContact)
                                            cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & acf.NoteText
                                        Next
                                    Case Else
                                End Select
                                ' An empty result is stored as DBNull rather than an empty string.
                                ' A failed write, such as a missing column, is ignored, so that
                                ' column simply stays unfilled.
                                Try
                                    If cValueToDisplay = String.Empty Then
                                        cRow(cGridColumn.DataMember) = DBNull.Value
                                    Else
                                        cRow(cGridColumn.DataMember) = cValueToDisplay
                                    End If
                                Catch ex As Exception

                                End Try
                            Else
                                ' For "WEB_SERVICE " columns the value is recomputed for each
                                ' contact and not accumulated, so with several contacts the cell
                                ' ends up holding the last contact's result.
                                If cGridColumn.DataMember.ToString.StartsWith("WEB_SERVICE ") Then
                                    Try
                                        Dim currentTabContact As Contact = Nothing
                                        currentTabContact = GetCurrentContact(HostApplication, HostFramework, ac.Key.ToString, False)
                                        Dim lPostCodeField As String = String.Empty
                                        ' The business postal code only decides which of the fixed
                                        ' texts applies. Its value is never written to the row.
                                        lPostCodeField = currentTabContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                                        If lPostCodeField IsNot Nothing And Not lPostCodeField Is String.Empty Then
                                            ' When lws_Gallanex is True the value stays empty and
                                            ' the cell becomes DBNull. Otherwise it becomes
                                            ' "none". A contact with no business postal code gives
                                            ' "n/a".
                                            If lws_Gallanex = True Then
                                            Else
                                                cValueToDisplay = "none"
                                            End If
                                        Else
                                            cValueToDisplay = "n/a"
                                        End If
                                        If cValueToDisplay = String.Empty Then
                                            cRow(cGridColumn.DataMember) = DBNull.Value
                                        Else
                                            Try
                                                cRow(cGridColumn.DataMember) = cValueToDisplay
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    Catch ex As Exception
                                        ' Unlike the other column kinds, a failure here is passed
                                        ' on. The outer handler rethrows it, so one bad contact
                                        ' stops the whole row.
                                        Throw ex
                                    End Try

                                Else
                                    ' "CONTACT " columns carry their ContactFieldDescriptor in the
                                    ' grid column's Tag. A column without one is skipped.
                                    If cGridColumn.DataMember.ToString.StartsWith("CONTACT ") Then  ' *** Puke Field
                                        Dim fieldDescriptor As ContactFieldDescriptor = cGridColumn.Tag
                                        If fieldDescriptor IsNot Nothing Then
                                            Dim currentTabContact As Contact = Nothing
                                            currentTabContact = GetCurrentContact(HostApplication, HostFramework, ac.Key.ToString, False)
                                            ' Date fields store the raw value of the current
                                            ' contact with no joining, so with several contacts
                                            ' the last one's date remains. Write failures are
                                            ' ignored.
                                            If fieldDescriptor.ACTFieldType = FieldDataType.Date Then
                                                Try
                                                    cRow(cGridColumn.DataMember) = fieldDescriptor.GetValue(currentTabContact)
                                                Catch ex As Exception
                                                End Try
                                            Else
                                                ' For field type value 10, a DateTime column is
                                                ' added to the table first if it is missing, and the
                                                ' raw value is stored the same way as for dates.
                                                If fieldDescriptor.ACTFieldType = 10 Then
                                                    Try
                                                        If cRow.Table.Columns(cGridColumn.DataMember) Is Nothing Then
                                                            Dim lDateField As New DataColumn(cGridColumn.DataMember, System.Type.GetType("System.DateTime"))
                                                            cRow.Table.Columns.Add(lDateField)
                                                        End If
                                                        cRow(cGridColumn.DataMember) = fieldDescriptor.GetValue(currentTabContact)
                                                    Catch ex As Exception
                                                    End Try
                                                Else
                                                    ' Other field types are joined with commas across
                                                    ' contacts. A missing value still adds a separator
                                                    ' once text exists. Example: contacts with "x", no
                                                    ' value and "y" give "x,,y", while a missing value
                                                    ' on the first contact adds nothing.
                                                    Dim lDisplayMember As String = fieldDescriptor.GetValue(currentTabContact)
                                                    If lDisplayMember IsNot Nothing Then
                                                        cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & fieldDescriptor.GetValue(currentTabContact).ToString
                                                    Else
                                                        cValueToDisplay = cValueToDisplay & IIf(cValueToDisplay = String.Empty, "", ",") & String.Empty
                                                    End If
                                                    Try
                                                        ' A missing column is created with the DataColumn
                                                        ' default type of String. If the write still fails,
                                                        ' the cell is set to DBNull instead.
                                                        If cRow.Table.Columns(cGridColumn.DataMember) Is Nothing Then
                                                            Dim lDateField As New DataColumn(cGridColumn.DataMember)
                                                            cRow.Table.Columns.Add(lDateField)
                                                        End If

                                                        If cValueToDisplay = String.Empty Then
                                                            cRow(cGridColumn.DataMember) = DBNull.Value
                                                        Else
                                                            cRow(cGridColumn.DataMember) = cValueToDisplay
                                                        End If
                                                    Catch ex As Exception
                                                        cRow(cGridColumn.DataMember) = DBNull.Value
                                                    End Try
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If 'as per lPullContactFields

            ' The fixed "ACTIVITY" columns below are written without checking that they exist. A
            ' missing one throws to the outer handler, so the caller's table must define all of
            ' them.
            cRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
            cRow("ACTIVITY TimEZone") = 0
            cRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
            cRow("ACTIVITY CreateDate") = cActivity.CreateDate
            cRow("ACTIVITY ContactCount") = cActivity.ContactCount
            cRow("ACTIVITY Date") = cActivity.OccurTime
            Try
                ' Details are checked in order: an RTF header, an HTML doctype, then any closing
                ' span tag. Only the first matching form is converted, and plain text is stored as
                ' it is.
                Dim lActivityDetails As String = cActivity.Details

                If lActivityDetails.StartsWith("{\rtf") Then
                    lActivityDetails = RTF.ConvertRTFtoTXT(lActivityDetails, RTFBox)
                ElseIf lActivityDetails.StartsWith("<!DOCTYPE html") Then
                    lActivityDetails = RTF.ConvertHTMLtoTXT(lActivityDetails)
                Else
                    If lActivityDetails.ToString.Contains("</span>") = True Then
                        lActivityDetails = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(lActivityDetails)
                    End If

                End If
                cRow("ACTIVITY Details") = lActivityDetails

                ' The icon flag is true whenever the stored details are non-empty. Any failure in
                ' this block leaves both Details and the icon column unset while the rest of the
                ' row continues.
                If cRow.Table.Columns("ACTIVITY DetailsIcon") IsNot Nothing Then
                    If cRow("ACTIVITY Details") = String.Empty Then
                        cRow("ACTIVITY DetailsIcon") = False
                    Else
                        cRow("ACTIVITY DetailsIcon") = True
                    End If
                End If
            Catch ex As Exception

            End Try

            cRow("ACTIVITY Duration") = cActivity.Duration
            ' DurationValue is divided by 10,000,000 and then by 60 for DurationValue, and by a
            ' further 60 for hours. Example: 18,000,000,000 gives 30 and 0.5.
            cRow("ACTIVITY DurationValue") = ((cActivity.DurationValue / 10000000) / 60)
            cRow("ACTIVITY DurationValueHours") = ((cActivity.DurationValue / 10000000) / 60) / 60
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
            ' Timeless activities get synthetic times: OccurTime becomes midnight of the day plus
            ' one second, OccurEndTime becomes midnight plus 300 seconds, EndTime is shifted by
            ' one second and StartTime by one minute. Both time strings are set to "TimeLess".
            If cActivity.IsTimeless = True Then
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime.Date.AddSeconds(1)
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
                cRow("ACTIVITY EndTime") = cActivity.EndTime.AddSeconds(1)
                cRow("ACTIVITY StartTime") = cActivity.StartTime.AddMinutes(1)
                cRow("ACTIVITY TimeAndDurationString") = "TimeLess"
                cRow("ACTIVITY TimeString") = "TimeLess"
            Else
                cRow("ACTIVITY OccurTime") = cActivity.OccurTime
                cRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
                ' The text takes the shape "start - end [Duration]", with each time formatted
                ' through GetFormattedTime using HourFormat. TimeString is the same text without
                ' the bracketed duration.
                cRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) & " [" & cActivity.Duration & "]"
                cRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) & " - " & DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)
            End If
            cRow("ACTIVITY Location") = cActivity.Location
            cRow("ACTIVITY OriginalTime") = cActivity.OriginalTime
            cRow("ACTIVITY PriorityName") = cActivity.PriorityName
            cRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId
            cRow("ACTIVITY Regarding") = cActivity.Regarding
            ' A Period equal to its default value counts as non-recurring. In that case the spec
            ' text column is left untouched, and Recurring is set to False.
            If cActivity.RecurSpec.Period <> Nothing Then
                cRow("ACTIVITY Recurringspec") = cActivity.RecurSpec.ToString
            End If
            cRow("ACTIVITY Recurring") = cActivity.RecurSpec.Period <> Nothing
            ' The unassigned placeholder stays only when no resources come back from the database.
            ' The first resource replaces it, and later ones are appended with a comma and no
            ' space.
            Dim actResources As String = Activities.UnAssignedResourceText
            For Each cresource As ActivityResources.ActivityResource In cActivity.GetActivityResourcesFromDB
                If actResources = Activities.UnAssignedResourceText Then
                    actResources = cresource.Name
                Else
                    actResources = actResources & "," & cresource.Name
                End If
            Next
            cRow("ACTIVITY Resources") = actResources
            cRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
            cRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
            cRow("ACTIVITY ScheduledWith") = acs1
            cRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
            cRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
            cRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
            cRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
            Dim calendar As New Globalization.GregorianCalendar()

            ' This write happens for every activity, so it replaces the one-minute-shifted
            ' StartTime stored for timeless activities above.
            cRow("ACTIVITY StartTime") = cActivity.StartTime
            ' The week number comes from OccurTime, not StartTime. Weeks start on Monday and week
            ' 1 is the week holding 1 January, so if 1 January is a Wednesday, Monday 6 January
            ' starts week 2.
            cRow("ACTIVITY StartTimeWeek") = calendar.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            cRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

            cRow("ACTIVITY Time") = cActivity.StartTime
            cRow("ACTIVITY TypeName") = cActivity.TypeName
            Try
                ' Project fields go to columns named "<entity name> <field display name>" and only
                ' when such a column exists. A failing field is skipped alone, and the others
                ' still fill.
                If ProjectSubEntity IsNot Nothing And EntityManagerProject IsNot Nothing Then
                    For Each cEntityFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerProject.GetCustomEntityFieldDescriptors
                        If cRow.Table.Columns(EntityManagerProject.ManagedEntity.Name & " " & cEntityFieldDescriptor.DisplayName) IsNot Nothing Then
                            If cEntityFieldDescriptor.GetValue(ProjectSubEntity) IsNot Nothing Then
                                Try
                                    If cEntityFieldDescriptor.ACTFieldType = FieldDataType.RichText Then
                                        Dim clongstring As String = cEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                        If clongstring.StartsWith("{\rtf") Then
                                            clongstring = RTF.ConvertRTFtoTXT(clongstring, RTFBox)
                                        ElseIf clongstring.StartsWith("<!DOCTYPE html") Then
                                            clongstring = RTF.ConvertHTMLtoTXT(clongstring)
                                        Else
                                            If clongstring.ToString.Contains("</span>") = True Then
                                                clongstring = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(clongstring)
                                            End If

                                        End If
                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & cEntityFieldDescriptor.DisplayName) = clongstring
                                    Else
                                        cRow(EntityManagerProject.ManagedEntity.Name & " " & cEntityFieldDescriptor.DisplayName) = cEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            Try
                If ActivityEntendedSubEntity IsNot Nothing And EntityManagerActivityEntended IsNot Nothing Then
                    ' Unlike the project block, no column check is made here. A field without a
                    ' matching column fails its write, and that failure is swallowed per field.
                    For Each cEntityFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors
                        If cEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) IsNot Nothing Then
                            Try
                                If cEntityFieldDescriptor.ACTFieldType = FieldDataType.RichText Then
                                    Dim clongstring As String = cEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                    If clongstring.StartsWith("{\rtf") Then
                                        clongstring = RTF.ConvertRTFtoTXT(clongstring, RTFBox)
                                    ElseIf clongstring.StartsWith("<!DOCTYPE html") Then
                                        clongstring = RTF.ConvertHTMLtoTXT(clongstring)
                                    Else
                                        If clongstring.ToString.Contains("</span>") = True Then
                                            clongstring = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(clongstring)
                                        End If

                                    End If
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cEntityFieldDescriptor.DisplayName) = clongstring
                                Else
                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cEntityFieldDescriptor.DisplayName) = cEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            Try
                ' Only the first opportunity in the list is used. Any visible column whose Tag is
                ' a MutableEntityFieldDescriptor reads its value from it through late-bound calls
                ' on Tag.
                If lPullOpportunities = True Then
                    Dim cActivityOpportunityList As OpportunityList = Activities.GetOpportunities(HostFramework, cActivity)
                    If cActivityOpportunityList IsNot Nothing Then
                        If cActivityOpportunityList.Count > 0 Then
                            ' A single exception in this loop ends the opportunity section for all
                            ' remaining columns without any notice, while the rest of the row
                            ' still fills.
                            For Each cGridColumn As GridEXColumn In GridEx.RootTable.Columns
                                If cGridColumn.Visible = True Then
                                    If TypeOf cGridColumn.Tag Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                        If cGridColumn.Tag.ACTFieldType = FieldDataType.RichText Then
                                            Dim clongstring As String = cGridColumn.Tag.GetValue(cActivityOpportunityList(0))
                                            If clongstring.StartsWith("{\rtf") Then
                                                clongstring = RTF.ConvertRTFtoTXT(clongstring, RTFBox)
                                            ElseIf clongstring.StartsWith("<!DOCTYPE html") Then
                                                clongstring = RTF.ConvertHTMLtoTXT(clongstring)
                                            Else
                                                If clongstring.ToString.Contains("</span>") = True Then
                                                    clongstring = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(clongstring)
                                                End If

                                            End If
                                            cRow(cGridColumn.DataMember) = clongstring
                                        Else
                                            cRow(cGridColumn.DataMember) = cGridColumn.Tag.GetValue(cActivityOpportunityList(0))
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
                If lPullHistories Then
                    ' The first history returned for the activity fills the fixed "HISTORY"
                    ' columns. Its Regarding text is checked only for RTF and HTML, not for span
                    ' markup.
                    If HostFramework.Histories.GetHistories(cActivity).Count > 0 Then
                        Dim chis As History = HostFramework.Histories.GetHistories(cActivity).Item(0)

                        cRow("HISTORY Type") = chis.HistoryType.ClearType.ToString
                        cRow("HISTORY Type Description") = chis.HistoryType.Description

                        Dim clongstring As String = chis.Details
                        If clongstring.StartsWith("{\rtf") Then
                            clongstring = RTF.ConvertRTFtoTXT(clongstring, RTFBox)
                        ElseIf clongstring.StartsWith("<!DOCTYPE html") Then
                            clongstring = RTF.ConvertHTMLtoTXT(clongstring)
                        Else
                            If clongstring.ToString.Contains("</span>") = True Then
                                clongstring = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(clongstring)
                            End If
                        End If

                        cRow("HISTORY Details") = clongstring

                        cRow("HISTORY CreateDate") = chis.CreateDate
                        cRow("HISTORY CreateUserName") = chis.CreateUserName
                        clongstring = chis.Regarding
                        If clongstring.StartsWith("{\rtf") Then
                            clongstring = RTF.ConvertRTFtoTXT(clongstring, RTFBox)
                        ElseIf clongstring.StartsWith("<!DOCTYPE html") Then
                            clongstring = RTF.ConvertHTMLtoTXT(clongstring)
                        End If
                        cRow("HISTORY Regarding") = clongstring
                        ' Each history field whose "HISTORY <display name>" column exists is then
                        ' written. Rich text fields and the field named Details are converted to
                        ' plain text, and Size is stored as a string. Failures are logged and do
                        ' not stop the row.
                        For Each cFieldDescriptor As DBFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                            Dim chisFieldDescriptor As HistoryFieldDescriptor = cFieldDescriptor
                            If cRow.Table.Columns("HISTORY " & chisFieldDescriptor.DisplayName) IsNot Nothing Then
                                If chisFieldDescriptor.ACTFieldType = FieldDataType.RichText Or chisFieldDescriptor.DisplayName = "Details" Then
                                    Dim clongstring2 As String = chisFieldDescriptor.GetValue(chis)
                                    If clongstring2.StartsWith("{\rtf") Then
                                        clongstring2 = RTF.ConvertRTFtoTXT(clongstring2, RTFBox)
                                    ElseIf clongstring2.StartsWith("<!DOCTYPE html") Then
                                        clongstring2 = RTF.ConvertHTMLtoTXT(clongstring2)
                                    Else
                                        If clongstring2.ToString.Contains("</span>") = True Then
                                            clongstring2 = Gallanex.Common.Utilities.RTF.ConvertSpantoTXT(clongstring2)
                                        End If
                                    End If
                                    cRow("HISTORY " & chisFieldDescriptor.DisplayName) = clongstring2
                                Else
                                    If chisFieldDescriptor.DisplayName = "Size" Then
                                        cRow("HISTORY " & chisFieldDescriptor.DisplayName) = chisFieldDescriptor.GetValue(chis).ToString
                                    Else
                                        cRow("HISTORY " & chisFieldDescriptor.DisplayName) = chisFieldDescriptor.GetValue(chis)
                                    End If
                                End If

                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetGridexColumnText:Visible:HISTORY")
            End Try
            ' EndEdit is reached only when nothing above has escaped to the outer handler. It
            ' commits the values proposed since BeginEdit as a single change.
            cRow.EndEdit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
