' Builds the text shown on calendar appointments and resolves the people and dates behind them.
' GetAppointmentText and GetAppointmentDescription walk GridEXVisibleColumnList and turn each
' column into a field value through Classes.Activities.GetValue. The text function can stop after
' the first column, while the description function skips everything up to the first visible
' column. Other members join an activity's contact names in a chosen sort order and resolve the
' schedule's current owner from the "Calendar.MultipleColumns" preference. Date-range contact
' lookups use VisibleStartDate and VisibleEndDate, and a shared helper tests whether a grid binds
' non-activity columns.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ActiveEntities
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Licensing
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports Gallanex.UI.Designer
Imports Gallanex.Common.DocEngine
Imports System.Data
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports DevExpress.XtraPivotGrid
Imports Janus.Data

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Event Text Routine "
    ''' <summary>
    ''' Appends one entry per column in GridEXVisibleColumnList order, so that list's order sets the
    ''' order of fields in the text. Each entry is an optional label, the value, then a newline or
    ''' the divider, so the result keeps a trailing separator. Any exception is logged and an empty
    ''' string is returned.
    ''' </summary>
    Private Function GetAppointmentText(Activity As Activity, ScheduleAppointment As ScheduleAppointment, getProjectSubEntity As Boolean, _
                                        sAccessorName As String, lEachFieldOnItsOwnLine As Boolean, lFieldLabel As Boolean, _
                                        lFieldLabelLength As Integer, lCompressBlankFields As Boolean, sDividerCharacter As String, _
                                        lHideMyName As Boolean, sContactsDisplay As String, sContactsDisplayOrder As String, _
                                        FirstLineOnly As Boolean, HourFormat As Integer, ActivityContactList As ContactList, _
                                         ActivityCompanyList As CompanyList, ActivityGroupList As GroupList, ActivityOpportunityList As OpportunityList, _
                                         ActivityProjectSubEntity As CustomSubEntityGallanex)
        Try
            Dim cAppt As Janus.Windows.GridEX.GridEXColumn
            Dim sText As String = String.Empty
            Dim sFldValue As String

            For idxA As Integer = 0 To GridEXVisibleColumnList.Count - 1
                cAppt = CType(GridEXVisibleColumnList(idxA), Janus.Windows.GridEX.GridEXColumn)
                ' With lHideMyName set, the Regarding column is left out entirely, because a value
                ' matching the user's own name is replaced by the Regarding text further down.
                If lHideMyName = True And cAppt.DataMember.ToString = "Regarding" Then
                Else
                    sFldValue = String.Empty
                    Select Case cAppt.DataMember.ToString
                        Case "Regarding"
                            sFldValue = Activity.Regarding
                        Case Else
                    End Select
                    sFldValue = Classes.Activities.GetValue(HostFramework, EntityManagerProject, cAppt.DataMember, Activity, sDividerCharacter, _
                                         sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, _
                                         ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)
                    ' A Nothing value still adds a separator, so later fields keep their
                    ' positions. An empty value is dropped only when lCompressBlankFields is set,
                    ' and otherwise it is written with its label.
                    If Not sFldValue Is Nothing Then
                        If lCompressBlankFields = True And sFldValue = String.Empty Then
                        Else
                            If lHideMyName = True Then
                                ' Only an exact match with the full name of the current user's own
                                ' record is replaced.
                                If HostFramework.Contacts.GetMyRecord.FullName = sFldValue Then
                                    sFldValue = Activity.Regarding
                                End If
                            End If
                            ' The label is clipped to lFieldLabelLength, or kept whole when the
                            ' DataMember is shorter. Example:
                            ' "Regarding" with length 3 gives "REG: ".
                            sText += IIf(lFieldLabel, cAppt.DataMember.ToUpper.Substring(0, System.Math.Min(lFieldLabelLength, cAppt.DataMember.Length)) + ": ", "") + sFldValue + _
                                    IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                        End If
                    Else
                        sText += IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                    End If
                End If
                ' The loop ends after the first column whether or not that column added text, so a
                ' skipped or compressed first column yields an empty string.
                If FirstLineOnly = True Then Exit For
            Next

            Return sText

        Catch ex As Exception
            LogError.Write(ex, "GetAppointmentText")
        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Same value, label and separator rules as GetAppointmentText, but no field is taken until the
    ''' counter of visible columns passes 1. For the list [A visible, B visible, C hidden], A makes
    ''' the count 1 and is skipped. B makes it 2 and is included, and C is also included because the
    ''' count never drops.
    ''' </summary>
    Private Function GetAppointmentDescription(Activity As Activity, ScheduleAppointment As ScheduleAppointment, getProjectSubEntity As Boolean, _
                                               sAccessorName As String, lEachFieldOnItsOwnLine As Boolean, lFieldLabel As Boolean, _
                                               lFieldLabelLength As Integer, lCompressBlankFields As Boolean, sDividerCharacter As String, _
                                               lHideMyName As Boolean, sContactsDisplay As String, sContactsDisplayOrder As String, _
                                               HourFormat As Integer, ActivityContactList As ContactList, ActivityCompanyList As CompanyList, _
                                                ActivityGroupList As GroupList, ActivityOpportunityList As OpportunityList, ActivityProjectSubEntity As CustomSubEntityGallanex) As String
        Try
            Dim cAppt As Janus.Windows.GridEX.GridEXColumn
            Dim sText As String = String.Empty
            Dim ixFieldCount As Integer = 0
            Dim sFldValue As String

            For idxA As Integer = 0 To GridEXVisibleColumnList.Count - 1
                cAppt = CType(GridEXVisibleColumnList(idxA), Janus.Windows.GridEX.GridEXColumn)
                If cAppt.Visible Then ixFieldCount += 1
                If ixFieldCount > 1 Then
                    If lHideMyName = True And cAppt.DataMember.ToString = "Regarding" Then
                    Else
                        sFldValue = String.Empty
                        Select Case cAppt.DataMember.ToString
                            Case "Regarding"
                                sFldValue = Activity.Regarding
                            Case Else
                        End Select
                        sFldValue = Classes.Activities.GetValue(HostFramework, EntityManagerProject, cAppt.DataMember, Activity, sDividerCharacter, _
                                             sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, _
                                             ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)
                        If Not sFldValue Is Nothing Then
                            If lCompressBlankFields = True And sFldValue = String.Empty Then
                            Else
                                ' The heading drops every "ACTIVITY " and "CONTACT " occurrence
                                ' before it is cut to lFieldLabelLength. For example, "Contact
                                ' Phone" with length 3 becomes "PHO".
                                Dim sFieldHeading As String = String.Empty
                                ' Both Replace calls run after ToUpper, so the "ACTIVITY " and
                                ' "CONTACT " prefixes are stripped in any case.
                                sFieldHeading = cAppt.DataMember.ToUpper.Replace("ACTIVITY ", "")
                                sFieldHeading = sFieldHeading.Replace("CONTACT ", "").ToUpper
                                ' A negative lFieldLabelLength makes Substring throw, so the catch
                                ' below returns an empty string for the whole description.
                                If sFieldHeading.Length > lFieldLabelLength Then sFieldHeading = sFieldHeading.Substring(0, lFieldLabelLength)
                                sText += IIf(lFieldLabel, sFieldHeading + ": ", "") + sFldValue + _
                                        IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                            End If
                        Else
                            sText += IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                        End If
                    End If
                End If
            Next

            Return sText

        Catch ex As Exception
            LogError.Write(ex, "GetAppointmentDescription")
        End Try

        Return String.Empty

    End Function
#End Region
    ''' <summary>
    ''' With exactly one attendee, the stored ScheduledWith text is returned as it stands. Any other
    ''' count looks up every attendee by key, sorts them, and joins their names with " ; ", ending
    ''' in sDividerCharacter. If anything fails, the error is logged and Nothing is returned.
    ''' </summary>
    Friend Function GetMultipleContactNames(cActivity As Activity, sDividerCharacter As String, sContactsDisplayType As String, sContactsDisplayOrder As String) As String
        Try
            Dim sMultiple As String
            If cActivity.ActivityContacts.Count <> 1 Then
                sMultiple = String.Empty

                ' The key array is sized from ActivityContacts.Count and filled in enumeration
                ' order, so the Ids line up with the activity's attendees.
                Dim Ids(cActivity.ActivityContacts.Count - 1) As Guid
                Dim ixPos As Integer = 0
                For Each contact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    Ids(ixPos) = contact.Key
                    ixPos += 1
                Next

                Dim contactList As ContactList
                contactList = Nothing
                ' The two "first" display types sort first by the ISUSER field, ascending for
                ' contacts first and descending for users first. The display-order field, or
                ' LASTNAME when it cannot be resolved, breaks ties.
                If sContactsDisplayType = "Contacts First Then Users" Or sContactsDisplayType = "Users First Then Contacts" Then
                    Dim contactFieldDescriptor As ContactFieldDescriptor
                    contactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)

                    Dim sorts() As Act.Shared.Collections.SortCriteria
                    sorts = {New Act.Shared.Collections.SortCriteria(contactFieldDescriptor, If(sContactsDisplayType = "Contacts First Then Users",
                                                                    System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))}
                    ' Resizing the array to two slots makes room for the tie-breaking criterion in
                    ' sorts(1).
                    Array.Resize(sorts, 2)
                    Dim cdesc2 As ContactFieldDescriptor
                    cdesc2 = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
                    If (cdesc2 Is Nothing) Then
                        cdesc2 = Classes.Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
                    End If
                    sorts(1) = New Act.Shared.Collections.SortCriteria(cdesc2, System.ComponentModel.ListSortDirection.Ascending)
                    contactList = HostFramework.Contacts.GetContactsByID(sorts, Ids)
                Else
                    ' The other display types sort only by the display-order field, falling back
                    ' to "Last Name". When neither resolves, GetContactsByID gets no sort
                    ' criteria.
                    Dim cdesc2 As ContactFieldDescriptor
                    cdesc2 = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
                    If (cdesc2 Is Nothing) Then
                        cdesc2 = Classes.Contacts.GetContactFieldDescriptorByANY("Last Name", HostFramework)
                    End If
                    If Not cdesc2 Is Nothing Then
                        Dim sorts() As Act.Shared.Collections.SortCriteria
                        sorts = {New Act.Shared.Collections.SortCriteria(cdesc2, System.ComponentModel.ListSortDirection.Ascending)}
                        contactList = HostFramework.Contacts.GetContactsByID(sorts, Ids)
                    Else
                        contactList = HostFramework.Contacts.GetContactsByID(Nothing, Ids)
                    End If
                End If

                For Each contact As Act.Framework.Contacts.Contact In contactList
                    Dim sText As String = String.Empty

                    Select Case sContactsDisplayType
                        ' The default display type and an empty type list every contact by full
                        ' name. The "first" types also list everyone, because their grouping
                        ' already came from the sort.
                        Case "Contacts and Users ( ACT! default)", String.Empty
                            sText = contact.FullName
                        Case Else
                            Select Case sContactsDisplayType
                                Case "Contacts First Then Users"
                                    sText = contact.FullName
                                Case "Contacts Only ( No users )"
                                    ' The "Only" types leave sText empty for contacts of the other
                                    ' ContactType, and the join below skips empty names.
                                    If contact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                        sText = contact.FullName
                                    End If
                                Case "Users First Then Contacts"
                                    sText = contact.FullName
                                Case "Users Only ( No Contacts )"
                                    If contact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                        sText = contact.FullName
                                    End If
                                Case Else
                                    sText = contact.FullName
                            End Select
                    End Select

                    ' While sMultiple is still empty, the next name becomes the first entry, so
                    ' filtered-out leading contacts leave no stray " ; ". For example, contacts
                    ' Ann and user Bob with "Contacts Only ( No users )" and divider "|" give
                    ' "Ann|".
                    If sMultiple = String.Empty Then
                        sMultiple = sText
                    Else
                        If sText <> String.Empty Then sMultiple += " ; " + sText
                    End If
                Next

                If cActivity.ActivityContacts.Count <> 1 Then sMultiple += sDividerCharacter
                Return sMultiple
            Else
                Return cActivity.ScheduledWith
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetMultipleContactNames")
        End Try
        Return Nothing
    End Function
    
    ''' <summary>
    ''' Only the "USER" column mode yields a grantor: the schedule's current owner key, or the
    ''' user's own record ID when no owner is set. The other modes, and a key that New Guid cannot
    ''' parse, end in Nothing.
    ''' </summary>
    Friend Function GetCurrntOwnerAsCalendarDelegate() As CalendarDelegateGrantor
        Try
            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                Case "USER"
                    If Not Schedule1.CurrentOwner Is Nothing Then
                        Return HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(Schedule1.CurrentOwner.Key))
                    Else
                        Return HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                    End If
                Case "RESOURCE", "TYPE", "PRIORITYNAME"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GetCurrntOwnerAsCalendarDelegate")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' In "USER" mode, the owner key is resolved to that user's contact. Every other mode, a
    ''' missing owner, or any failure in the inner Try falls back to the current user's own record,
    ''' and that inner failure is not logged.
    ''' </summary>
    Friend Function GetCurrentOwnerAsContact() As Contact
        Try
            If Not Schedule1.CurrentOwner Is Nothing Then
                Try
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            Return Classes.Contacts.GetContactUserbyID(HostFramework, New Guid(Schedule1.CurrentOwner.Key))
                        Case "RESOURCE", "TYPE", "PRIORITYNAME"
                            Return HostFramework.Contacts.GetMyRecord()
                        Case Else
                            Return HostFramework.Contacts.GetMyRecord()
                    End Select
                Catch ex As Exception
                    Return HostFramework.Contacts.GetMyRecord()
                End Try
            Else
                Return HostFramework.Contacts.GetMyRecord()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCurrentOwnerAsContact")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds two criteria on the descriptor's column: at least the visible start date, AND at most
    ''' the visible end date. The dates are passed as strings through Date.ToString, so they follow
    ''' the current culture's format. Errors are logged and Nothing is returned.
    ''' </summary>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As ContactFieldDescriptor) As ContactList
        Try
            Dim xStartDate As Date = CDate(Me.VisibleStartDate)
            Dim xEndDate As Date = CDate(Me.VisibleEndDate)
            Dim cCriteriaColumn As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cFieldDescrip.TableName, cFieldDescrip.ColumnName, True)
            Dim xCriteria() As Criteria = { _
                New Criteria(LogicalOperator.Null, 1, 0, cCriteriaColumn, OperatorEnum.Greater_Equal, xStartDate.ToString), _
                New Criteria(LogicalOperator.And, 0, 1, cCriteriaColumn, OperatorEnum.Less_Equal, xEndDate.ToString)}
            Dim cContactLookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(xCriteria, True, True)
            Dim s As ContactList = cContactLookup.GetContacts(Nothing)
            Return s
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar ")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Instead of comparing the column against string criteria, this variant hands the descriptor
    ''' and the visible start and end dates to the framework's annual-event lookup and returns the
    ''' contacts it finds.
    ''' </summary>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As ContactFieldDescriptor, lAnnualEvent As Boolean) As ContactList

        Try
            Dim xStartDate As Date = CDate(Me.VisibleStartDate)
            Dim xEndDate As Date = CDate(Me.VisibleEndDate)
            'AnnualEvents
            Dim xFieldDescriptors() As ContactFieldDescriptor = {cFieldDescrip}
            Dim cAnnualEventLookup As AnnualEventLookup = HostFramework.Lookups.LookupAnnualEvent(xFieldDescriptors, xStartDate, xEndDate)
            Dim s As ContactList = cAnnualEventLookup.GetContacts(Nothing)
            Return s
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar:AnnualEvents")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True as soon as a tagged column not tagged TBL_ACTIVITY (case-insensitive) has a
    ''' DataMember that appears anywhere in sDataMembers. Untagged columns are ignored.
    ''' </summary>
    Public Shared Function PullDataFieldsFromContactTable(ByRef GridEx As Janus.Windows.GridEX.GridEX, sDataMembers As String) As Boolean
        For Each cColumn As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
            If cColumn.Tag Is Nothing Then Continue For
            If cColumn.Tag.ToString.ToUpper = "TBL_ACTIVITY".ToUpper Then Continue For
            ' IndexOf matches substrings, so "Phone" is found inside "Home Phone", and an empty
            ' DataMember counts as found because IndexOf returns 0 for it.
            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then Return True
        Next
        Return False
    End Function


End Class
