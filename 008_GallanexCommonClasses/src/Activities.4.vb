' Shared helpers that query activities through the host ActFramework and turn them into display
' data for Janus grid columns. GetActivities, GetActivitySeriesListByGuid and
' GetInvitationListByGuid each gather filter criteria in an ArrayList, copy them into a typed
' array, pair them with a sort and a date range, and pass all three to the framework's activity
' query. GetActivitiesAsDataTable flattens an ActivityList into one row per activity under fixed
' 'ACTIVITY ...' column names. PopulateDataRowFromActivityContacts walks an activity's contacts
' and calls GetDataStringFromField for each grid column, writing or appending the text into the
' row. The GetMultiple... helpers join one attribute of all an activity's contacts into a comma
' list. The query and lookup helpers log errors and return Nothing, while the table and join
' helpers rethrow.
#Region "Imports"

Imports System
Imports System.Data
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports System.Runtime.Serialization
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities


#End Region

Partial Public Class Activities

#Region " Classwide Constants "

#End Region


#Region "Public Methods"


#End Region


#Region "Shared Methods"

#Region "Constructors"


    ''' <summary>
    ''' Converts an ActivityList into a DataTable by matching each field descriptor's caption
    ''' against known activity captions and copying the value into the matching fixed column; a
    ''' failure outside the per-field handling is rethrown to the caller.
    ''' </summary>
    Public Shared Function GetActivitiesAsDataTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivityList As Act.Framework.Activities.ActivityList, ByVal ActivityFieldDescriptors As ArrayList) As DataTable

        Try
            Dim dt As DataTable
            ' The column set comes from GetDataTableFromFieldDescriptors, so every column name
            ' assigned below, such as 'ACTIVITY ACTIVITYID' or 'ACTIVITY START_DATE_TIME', must
            ' exist in that table.
            dt = GetDataTableFromFieldDescriptors(HostFramework, "EntityItems")
            ' A Nothing list skips the loop, so the caller gets the empty but fully columned table
            ' instead of an error.
            If (cActivityList Is Nothing) = False Then
                Dim fieldCaption As String = String.Empty
                Dim DataRow As DataRow
                Dim cActivity As Act.Framework.Activities.Activity
                For Each cActivity In cActivityList
                    DataRow = dt.NewRow()
                    ' The ID is written outside the per-field Try, so a missing ACTIVITYID column
                    ' aborts the whole call through the outer Catch instead of being skipped.
                    DataRow("ACTIVITY ACTIVITYID") = cActivity.ActivityId
                    For Each FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In ActivityFieldDescriptors
                        ' In VB an empty string also equals Nothing, so a blank DisplayName falls
                        ' back to ColumnName as well; e.g. DisplayName 'Date' gives the caption
                        ' 'ACTIVITY Date', which is written to START_DATE_TIME.
                        If FieldDescriptor.DisplayName = Nothing Then

                            fieldCaption = "ACTIVITY " & FieldDescriptor.ColumnName
                        Else

                            fieldCaption = "ACTIVITY " & FieldDescriptor.DisplayName
                        End If
                        ' Each field is read in its own Try so that a failing GetValue or a type
                        ' mismatch leaves only that cell unset, and the row is still added.
                        Try


                            ' Captions with no branch here, as well as the Timeless, Location,
                            ' Priority and Regarding cases, write nothing, so those cells stay
                            ' unset in the row.
                            Select Case fieldCaption

                                Case "ACTIVITY Create Date"
                                    DataRow("ACTIVITY CREATE_DATE") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Cleared"
                                    ' Cleared is copied only when the descriptor is a Bit field,
                                    ' so a same-named descriptor of another type cannot overwrite
                                    ' IS_CLEARED; Is Alarmed below follows the same rule.
                                    If FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Bit Then
                                        DataRow("ACTIVITY IS_CLEARED") = FieldDescriptor.GetValue(cActivity)
                                    End If
                                Case "ACTIVITY Edit Date"
                                    DataRow("ACTIVITY EDIT_DATE") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Occur End Time"
                                    DataRow("ACTIVITY END_DATE_TIME") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Date"
                                    DataRow("ACTIVITY START_DATE_TIME") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Private"
                                    DataRow("ACTIVITY IS_PRIVATE") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Timeless"

                                Case "ACTIVITY Location"

                                Case "ACTIVITY Priority"

                                Case "ACTIVITY Regarding"

                                Case "ACTIVITY Scheduled For"
                                    DataRow("ACTIVITY ORGANIZER") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Scheduled By"
                                    DataRow("ACTIVITY RECORD_CREATOR") = FieldDescriptor.GetValue(cActivity)
                                Case "ACTIVITY Type"
                                    DataRow("ACTIVITY ACTIVITY_TYPE") = FieldDescriptor.GetValue(cActivity)

                                Case "ACTIVITY Is Alarmed"
                                    If FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Bit Then
                                        DataRow("ACTIVITY ALARMED") = FieldDescriptor.GetValue(cActivity)
                                    End If
                                Case "Unknown"
                                    DataRow("ACTIVITY CLEARED_DATES") = FieldDescriptor.GetValue(cActivity)
                                Case "Unknown"
                                    DataRow("ACTIVITY DURATION") = FieldDescriptor.GetValue(cActivity)
                                Case "Unknown"
                                    DataRow("ACTIVITY LAST_EDITED_BY") = FieldDescriptor.GetValue(cActivity)

                            End Select
                        Catch ex As Exception
                            Dim sMessage As String = ""
                        End Try

                    Next

                    ' The row is added only after every descriptor has been tried, giving one row
                    ' per activity in list order.
                    dt.Rows.Add(DataRow)
                Next


            End If
            ' AcceptChanges marks the built rows as Unchanged, so a consumer that tracks row state
            ' does not see them as pending inserts.
            dt.AcceptChanges()
            Return dt

        Catch ex As Exception
            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Builds filter criteria from the optional GUID arrays and Boolean flags, chooses a sort, and
    ''' queries StartDate..EndDate; a failed validation or query is logged and Nothing is returned,
    ''' so callers must test for Nothing.
    ''' </summary>
    Public Shared Function GetActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        Try

#Region " Parameters Validation "

            ' An unassigned DateTime equals Nothing (DateTime.MinValue), so this rejects dates the
            ' caller never set; the exception is caught below and becomes a logged Nothing.
            If StartDate = Nothing Or EndDate = Nothing Then
                Throw New Exception("Start Date and/or End Date cannot be empty")
            End If

            ' Equal start and end dates are accepted; only a reversed range is refused.
            If StartDate > EndDate Then
                Throw New Exception("End date cannot be before start date")
            End If

#End Region

#Region " Create Filter Condition "

            Dim FilterCriteria As Act.Framework.Activities.IActivityFilterCriteria()
            ' Criteria are collected in an untyped list because their number depends on the
            ' arguments, then copied into the typed array that the framework call takes.
            Dim alFilterCriteria As New System.Collections.ArrayList()


            '*** Type Filter
            If Not (TypeGuids Is Nothing) Then
                ' A Nothing or empty GUID array adds no criterion, which means no restriction on
                ' that field rather than matching nothing; priorities and users below follow the
                ' same rule.
                If (TypeGuids.Length > 0) Then
                    alFilterCriteria.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityTypeSysRecordID), TypeGuids))
                End If
            End If


            '*** Priority Filter
            If PriorityGuids Is Nothing = False Then
                If PriorityGuids.Length > 0 Then
                    alFilterCriteria.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityPriority), PriorityGuids))
                End If
            End If


            '*** Schedule For Filter
            If Not (UserGuids Is Nothing) Then
                If (UserGuids.Length > 0) Then
                    alFilterCriteria.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityScheduledForUserID), UserGuids))
                End If
            End If


            '*** Cleared Filter
            If Not ShowCleared Then
                ' Cleared activities are excluded by requiring IsCleared = 0 unless ShowCleared is
                ' True.
                alFilterCriteria.Add(New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityIsCleared), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0))
            End If


            '*** Private Filter
            If ShowPrivate = True Then
            Else
                ' With ShowPrivate False, private activities are excluded by requiring Private =
                ' 0.
                alFilterCriteria.Add(New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityPrivate), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0))
            End If


            '*** Timeless Filter
            If ShowOnlyTimeless = True Then
                ' ShowOnlyTimeless narrows the result to Timeless = 1; when it is False no
                ' criterion is added, so timed and timeless items both pass.
                alFilterCriteria.Add(New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityTimeless), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 1))
            End If
            ' With no criteria at all, Count - 1 is -1 and ReDim yields a zero-length array; e.g.
            ' ShowCleared and ShowPrivate True, ShowOnlyTimeless False and all arrays Nothing
            ' still produce a valid empty filter set.
            ReDim FilterCriteria(alFilterCriteria.Count - 1)
            alFilterCriteria.CopyTo(FilterCriteria)


#End Region

#Region " Create Sort Condition "

            Dim SortCriteria As Act.Framework.Activities.ActivitySortCriteria = Nothing
            ' Without a supplied sort field the result is ordered by activity date ascending, and
            ' the ListSortDirection argument is ignored.
            If (ActivitySortFieldDescriptor Is Nothing) = False Then
                SortCriteria = New Act.Framework.Activities.ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                SortCriteria = New Act.Framework.Activities.ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
            End If

#End Region

#Region " Actual Query "

            ' ShowPrivate also picks the query: True calls GetActivityList, which gets no
            ' first-instance restriction, while False calls GetTaskListItems with
            ' iFirstOccuranceRestriction, so that argument only takes effect when private items
            ' are hidden.
            If ShowPrivate = True Then
                Return HostFramework.Activities.GetActivityList(SortCriteria, FilterCriteria, StartDate, EndDate)
            Else
                Return HostFramework.Activities.GetTaskListItems(SortCriteria, FilterCriteria, StartDate, EndDate, iFirstOccuranceRestriction, False)
            End If

#End Region

        Catch ex As Exception

            '*** Log
            LogError.Write(ex, "Activities:GetActivities")

            '*** Errors?
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Fetches the activities whose series-applied ID equals the given GUID, sorted by date
    ''' ascending; errors are logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetActivitySeriesListByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivitySeriesAppliedId As Guid) As Act.Framework.Activities.ActivityList
        Try
            ' The framework's minimum and maximum small date-times bound the query, so the date
            ' window does not limit which series members are found.
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim SortCriteria As New Act.Framework.Activities.ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
            Dim FilterCriteria As Act.Framework.Activities.IActivityFilterCriteria()

            Dim FilterCriteriaIdentification As Act.Framework.Activities.ActivityComparisonFilterCriteria
            Dim alFilterCriteria As New System.Collections.ArrayList
            ' The single equality criterion is the only filter, so cleared and private members of
            ' the series are not excluded here.
            FilterCriteriaIdentification = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivitySeriesAppliedID), Act.Framework.ComparisonFilterCriteria.Operation.Equals, ActivitySeriesAppliedId)
            alFilterCriteria.Add(FilterCriteriaIdentification)

            ReDim FilterCriteria(alFilterCriteria.Count - 1)
            alFilterCriteria.CopyTo(FilterCriteria)


            Return HostFramework.Activities.GetTaskListItems(SortCriteria, FilterCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.SeriesMasterOnly, False)

        Catch ex As Exception

            '*** Log
            LogError.Write(ex, "GetActivitySeriesListByGuid")

            '*** Errors?
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Retrive Invitations Lists from Database
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="ActivityID"></param>
    ''' <returns></returns>
    Public Shared Function GetInvitationListByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityID As Guid) As Act.Framework.Activities.ActivityList
        ' Uses the same full small-date range and date-ascending sort as
        ' GetActivitySeriesListByGuid, with three criteria instead of one.
        Try
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim SortCriteria As New Act.Framework.Activities.ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
            Dim FilterCriteria As Act.Framework.Activities.IActivityFilterCriteria()

            Dim cFilterCriteriaID As Act.Framework.Activities.ActivityInFilterCriteria
            Dim cInvitationStatusFilter As Act.Framework.Activities.ActivityComparisonFilterCriteria
            Dim cIsClearedFilterCriteria As Act.Framework.Activities.ActivityComparisonFilterCriteria
            Dim alFilterCriteria As New System.Collections.ArrayList
            ' The single ActivityID is wrapped in a one-element array because the In criterion
            ' takes a list; it matches activities whose series master record is that ID.
            Dim ActivityIDList As Guid() = New Guid() {ActivityID}
            cFilterCriteriaID = New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivitySeriesMasterActivitySysRecordID), ActivityIDList)
            alFilterCriteria.Add(cFilterCriteriaID)
            ' Cleared entries and those whose invitation status is Cancelled are dropped, so only
            ' open, uncancelled invitations of that series remain.
            cIsClearedFilterCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityIsCleared), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0)
            alFilterCriteria.Add(cIsClearedFilterCriteria)
            cInvitationStatusFilter = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityInvitationStatus), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, Act.Framework.Activities.ActivityInvitationStatus.Cancelled)
            alFilterCriteria.Add(cInvitationStatusFilter)

            ReDim FilterCriteria(alFilterCriteria.Count - 1)
            alFilterCriteria.CopyTo(FilterCriteria)


            Return HostFramework.Activities.GetTaskListItems(SortCriteria, FilterCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.SeriesMasterOnly, False)

        Catch ex As Exception

            'Log error
            LogError.Write(ex, "GetInvitationListByGuid")
            ' Errors are logged and Nothing is returned instead of an empty list, so callers must
            ' check before iterating.
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' This function retrieves the appropriate datastring from a column given a contact description
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cContact"></param>
    ''' <param name="cColumn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataStringFromField(ByVal HostFramework As Act.Framework.ActFramework, ByRef cContact As Act.Framework.Contacts.Contact, ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByRef cRowSchedule As DataRow) As String
        ' The column's Tag picks the data source and its DataMember picks the field; unmatched
        ' tags and members, and the ACTIVITIES, WEB_SERVICE and 'ACTIVITY ' cases, leave the
        ' result as the empty string.
        Try

            'Initialize return value to empty
            Dim ReturnValue As String = String.Empty

            '*** Switch on the column tag to determine which type of data needs to be populated
            Select Case cColumn.Tag

                '*** Populate custom FLD_CUSTOM or WEB_SERVICE field
                Case "FLD_CUSTOM"
                    ' DataMember is upper-cased before matching, so 'Groups' and 'GROUPS' select
                    ' the same branch.
                    Select Case cColumn.DataMember.ToUpper
                        Case "GROUPS"
                            '*** Get the groups for the case
                            For Each cGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing)
                                ' Names are joined without a leading comma: the first is added
                                ' bare and each later one after a comma, so groups A and B give
                                ' 'A,B'.
                                ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + cGroup.Name
                            Next

                        Case "COMPANIES"
                            For Each cCompany As Act.Framework.Companies.Company In HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing)
                                ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + cCompany.Name
                            Next

                        Case "ACTIVITIES"

                        Case "HISTORIES"
                            Dim iCurrentCount = 0
                            ' Only the first three histories returned are kept; with five, the
                            ' loop exits after the third, giving for example 'R1,R2,R3' from their
                            ' Regarding texts.
                            For Each cHistory As Act.Framework.Histories.History In HostFramework.Histories.GetHistories(Nothing, cContact)
                                ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + cHistory.Regarding
                                '*** Parse out 3 times only
                                iCurrentCount += 1
                                If iCurrentCount = 3 Then Exit For
                            Next

                        Case "NOTES"
                            Dim iCurrentCount = 0
                            ' Notes use the same three-item cap and join the raw NoteText, so
                            ' commas inside a note cannot be told apart from the separators.
                            For Each cNote As Act.Framework.Notes.Note In HostFramework.Notes.GetNotes(Nothing, cContact)
                                ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + cNote.NoteText

                                '*** Parse out 3 times only
                                iCurrentCount += 1
                                If iCurrentCount = 3 Then Exit For
                            Next

                    End Select

                Case "WEB_SERVICE"


                Case "TBL_CONTACT"
                    Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                    ' TBL_CONTACT columns find their descriptor by display name; when none
                    ' matches, the column yields an empty string.
                    cFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, cColumn.DataMember)

                    '*** Db Field
                    If (cFieldDescriptor Is Nothing) = False Then

                        ' A Nothing value contributes an empty string, which avoids calling
                        ' ToString on Nothing.
                        If cFieldDescriptor.GetValue(cContact) Is Nothing Then

                            ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + ""
                        Else

                            ReturnValue = ReturnValue + IIf(ReturnValue = String.Empty, "", ",") + (cFieldDescriptor.GetValue(cContact).ToString)

                        End If
                    End If

                Case "ACTIVITY "
            End Select

            ' Any exception in these lookups is logged and Nothing is returned, which differs from
            ' the empty string returned when nothing matched.
            Return ReturnValue
        Catch ex As Exception

            '*** Log
            LogError.Write(ex, "GetDataStringFromField")

            '*** Errors?
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the contact-derived grid columns of one row for an activity: for each contact and each
    ''' listed column, the text from GetDataStringFromField is written or appended. Errors are
    ''' logged, not raised.
    ''' </summary>
    Friend Shared Function PopulateDataRowFromActivityContacts(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef cDataRow As DataRow, ByVal cActivity As Act.Framework.Activities.Activity, ByRef mGridex As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String)

        Try
            Dim bCanPopulateActivities As Boolean = True

            ' A private activity is filled only when the logged-in user is its organizer;
            ' otherwise the row is left as it was.
            If cActivity.IsPrivate = True Then
                If cActivity.IsLoggedUserOrganizer = False Then
                    bCanPopulateActivities = False
                End If
            End If
            If bCanPopulateActivities = True Then
                Dim ContactListDisplayString As String = String.Empty
                For Each ActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    ' Each ActivityContact key is looked up among the contacts returned by
                    ' GetCurrentContacts to get the full Contact that GetDataStringFromField
                    ' needs.
                    Dim cContact As Act.Framework.Contacts.Contact = GetContactFromActivitesContactList(HostApplication, HostFramework, ActContact.Key.ToString, GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False))
                    For Each cColumn As Janus.Windows.GridEX.GridEXColumn In mGridex.RootTable.Columns
                        ' Columns tagged 'ACTIVITY ' are skipped, so only contact-derived columns
                        ' are written here.
                        If cColumn.Tag <> "ACTIVITY " Then
                            ' sDataMembers is searched as one string, so a column is included when
                            ' its DataMember occurs anywhere in it, e.g. 'GROUPS' inside
                            ' 'NOTES;GROUPS'.
                            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                                ContactListDisplayString = GetDataStringFromField(HostFramework, cContact, cColumn, cDataRow)
                                ' Empty results are not written, so a contact without data adds no
                                ' separator.
                                If ContactListDisplayString <> String.Empty Then
                                    Try
                                        ' The first contact fills a DBNull cell and later ones are
                                        ' appended after ' ; ', so groups 'A' and 'B,C' from two
                                        ' contacts give 'A ; B,C'; a failed write affects only
                                        ' that column.
                                        If cDataRow(cColumn.DataMember) Is DBNull.Value Then
                                            cDataRow(cColumn.DataMember) = ContactListDisplayString
                                        Else
                                            '*** Add the item to the string
                                            cDataRow(cColumn.DataMember) = cDataRow(cColumn.DataMember) + " ; " + ContactListDisplayString
                                        End If
                                    Catch ex As Exception

                                    End Try

                                End If
                            End If
                        End If
                    Next
                Next

            End If

        Catch ex As Exception

            LogError.Write(ex, "PopulateDataRowFromActivityContacts")
        End Try
    End Function

    ''' <summary>
    ''' Joins the CompanyName of every activity contact with commas, in ActivityContacts order;
    ''' exceptions are rethrown to the caller.
    ''' </summary>
    Friend Shared Function GetMultipleCompanyNames(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
        ' CompanyList is declared as Object, so the comparison and the + concatenation below are
        ' resolved at run time as string operations.
        Dim CompanyList As Object = String.Empty
        Dim cContact As Act.Framework.Activities.ActivityContact
        Try
            For Each cContact In cActivity.ActivityContacts
                ' While the list is still empty an empty name keeps it empty, so companies '',
                ' 'Y', 'Z' give 'Y,Z', whereas 'X', '', 'Y' give 'X,,Y'.
                If CompanyList = String.Empty Then
                    CompanyList = cContact.CompanyName
                Else
                    CompanyList = CompanyList + "," + cContact.CompanyName
                End If
            Next
            ' An activity without contacts returns the empty string.
            Return CompanyList

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Joins the contacts' email addresses with the same rule as GetMultipleCompanyNames: leading
    ''' empty addresses are dropped, and later empty ones leave empty slots between commas.
    ''' </summary>
    Friend Shared Function GetMultipleContactEmail(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
        Dim ContactEmail As Object = String.Empty
        Dim cContact As Act.Framework.Activities.ActivityContact
        Try
            For Each cContact In cActivity.ActivityContacts
                If ContactEmail = String.Empty Then
                    ContactEmail = cContact.EmailAddress
                Else
                    ContactEmail = ContactEmail + "," + cContact.EmailAddress
                End If
            Next
            Return ContactEmail

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Comma-joins the business phone of each contact; unlike the other two join helpers, it reads
    ''' from the full Contact records returned by GetCurrentContacts instead of the ActivityContact
    ''' entries.
    ''' </summary>
    Friend Shared Function GetMultipleContactPhone(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
        Dim PhoneNumbers As Object = String.Empty
        Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
        Dim acContacts As Act.Framework.Contacts.ContactList = Nothing
        Try
            acContacts = GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False)
            For Each ActContact As Act.Framework.Contacts.Contact In acContacts
                ' The descriptor is looked up by the column name TBL_CONTACT.BUSINESS_PHONE for
                ' each contact; if it is not found, no contact contributes and the result stays
                ' empty.
                cFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)

                If (cFieldDescriptor Is Nothing) = False Then
                    If PhoneNumbers = String.Empty Then
                        ' GetValue returns an Object, so the join is resolved at run time; a
                        ' Nothing phone while the list is empty still counts as empty, as in the
                        ' other join helpers.
                        PhoneNumbers = cFieldDescriptor.GetValue(ActContact)
                    Else
                        PhoneNumbers = PhoneNumbers + "," + cFieldDescriptor.GetValue(ActContact)
                    End If
                End If

            Next
            ' No contacts, or no matching descriptor, returns the empty string; exceptions are
            ' rethrown to the caller.
            Return PhoneNumbers

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


#End Region


End Class
