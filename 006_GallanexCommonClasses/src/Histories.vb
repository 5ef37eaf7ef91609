' Shared helpers around the host framework's history records: finding contacts linked to
' histories, locating a History object from its Guid, resolving loose field names to history field
' descriptors, building merge field lists, and adding history columns to Janus GridEX grids. Guid
' lookups first read the link tables (CONTACT_HISTORY, COMPANY_HISTORY and so on) with SQL through
' Gallanex.Common.Data.SQL, then load the linked record's histories through the framework and scan
' them for the matching ID. GetHistoryFieldDescriptorByANY is the common name resolver: the search
' methods call it for the CREATE_DATE sort and filter descriptor, and it calls the four
' exact-match lookups in turn. The class holds no state, and every member is Shared and is handed
' the framework instance.
Option Explicit On

Imports Act.Framework
Imports System.Collections.Generic 
Imports Act.Shared.ComponentModel
Imports System.Collections
Imports Gallanex.Common.GridEx

Public Class Histories

    ''' <summary>
    ''' Each Guid is matched against CONTACT_HISTORY.HISTORYID, so the input is treated as history
    ''' IDs. The CONTACTID values linked to them are collected and resolved through
    ''' Contacts.GetContactListByIDs. For two Guids a and b the query ends with "WHERE
    ''' CONTACT_HISTORY.HISTORYID = 'a' OR  CONTACT_HISTORY.HISTORYID = 'b'".
    ''' </summary>
    Public Shared Function GetContactListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal ContactUserIDs As Guid()) As Framework.Contacts.ContactList
        Try
            Dim sqlCmd As String = String.Empty
            For Each loopGuid As Guid In ContactUserIDs
                ' IIf adds " OR " only after the first term, so the chain never begins with an
                ' operator.
                sqlCmd += IIf(sqlCmd <> "", " OR ", "") + " CONTACT_HISTORY.HISTORYID = '" + loopGuid.ToString() + "'"
            Next
            ' An empty Guid array would leave nothing after WHERE; "1 = 0" keeps the statement
            ' valid and makes it return no rows.
            If sqlCmd = "" Then sqlCmd = " 1 = 0"
            sqlCmd = "SELECT CONTACT_HISTORY.CONTACTID FROM CONTACT_HISTORY WHERE " + sqlCmd
            Dim ds As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, DEFAULT_DATA_MODE, sqlCmd)

            ' The array starts with one slot, and ReDim Preserve resizes it to i + 1 for each kept
            ' row. Rows x, "", y give i = 0, 1, 2 and an array of {x, y}.
            Dim ContactsGuids(0) As Guid
            Dim i As Integer = 0
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Rows with a blank CONTACTID are skipped. Duplicates are kept, so a contact
                ' linked to two of the histories appears twice in the array.
                If dr.Item(0).ToString <> String.Empty Then
                    ReDim Preserve ContactsGuids(i)
                    ContactsGuids(i) = CType(dr.Item(0), Guid)
                    i = i + 1
                End If
            Next

            ' The caller's SortCriteria is not forwarded; Nothing is passed in its place.
            Return Contacts.GetContactListByIDs(HostFramework, Nothing, ContactsGuids)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the contact list carried by the History object itself, without any database query.
    ''' GetGroups, GetCompanies and GetOpportunities below follow the same pattern for their own
    ''' lists.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal History As Framework.Histories.History, ByVal lReverseLookup As Boolean) As Framework.Contacts.ContactList
        Try
            Return History.ContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal History As Framework.Histories.History, ByVal lReverseLookup As Boolean) As Framework.Groups.GroupList
        Try
            Return History.GroupList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal History As Framework.Histories.History, ByVal lReverseLookup As Boolean) As Framework.Companies.CompanyList
        Try
            Return History.CompanyList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal History As Framework.Histories.History, ByVal lReverseLookup As Boolean) As Framework.Opportunities.OpportunityList
        Try
            Return History.OpportunityList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns one row holding every HISTORY column plus the CONTACT columns of a linked contact,
    ''' or Nothing when the history ID matches no row. Because both joins are LEFT joins, a history
    ''' with no linked contact still yields a row, with the CONTACT columns null. With several
    ''' linked contacts, TOP 1 keeps only one row, and there is no ORDER BY to choose which.
    ''' </summary>
    Public Shared Function xxxxxGetHistoryByGuidDataRow(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As DataRow
        Try
            Dim oDs As DataSet
            Dim sSQLCmd As String = String.Empty
            sSQLCmd = "SELECT     TOP 1  HISTORY.* , CONTACT.* " _
                        + "FROM       HISTORY " _
                        + "   LEFT Join CONTACT_HISTORY ON HISTORY.Historyid = CONTACT_HISTORY.Historyid " _
                        + "   LEFT Join CONTACT ON CONTACT_HISTORY.Contactid = CONTACT.Contactid " _
                        + "WHERE      (HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDs = Data.SQL.getSQLDataSet(HostFramework, DEFAULT_DATA_MODE, sSQLCmd)

            ' Both counts are checked before Rows(0), so an empty result returns Nothing rather
            ' than throwing.
            If oDs.Tables.Count > 0 Then
                If oDs.Tables(0).Rows.Count > 0 Then
                    Return oDs.Tables(0).Rows(0)
                End If
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uses the first CONTACT_HISTORY link only to confirm that a contact exists. The framework
    ''' query that follows is filtered by creation date, not by that contact. The history is then
    ''' found by key in that list. Returns Nothing when there is no link, when the contact cannot be
    ''' resolved, or when the history falls outside the date window.
    ''' </summary>
    Public Shared Function xxxxGetHistoryByGuidContacts(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As Framework.Histories.History
        Try
            Dim oDt As New DataTable
            Dim sSQLCmd As String = String.Empty
            sSQLCmd = "SELECT        CONTACT_HISTORY.CONTACTID " _
                    + "FROM          CONTACT_HISTORY " _
                        + "WHERE         (CONTACT_HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDt = Data.SQL.getSQLDataTable(HostFramework, DEFAULT_DATA_MODE, sSQLCmd, "History")
            If oDt.Rows.Count > 0 Then
                Dim cContact As Framework.Contacts.Contact = Nothing
                ' Only the first linked row is used. Its CONTACTID is parsed back into a Guid from
                ' its string form.
                cContact = Contacts.GetContactByGuid(HostFramework, New Guid(oDt.Rows(0).Item("CONTACTID").ToString))
                If cContact IsNot Nothing Then


                    ' The sort array is declared with one element, which matches the single
                    ' criterion added to the ArrayList, so CopyTo fills it exactly.
                    Dim UserSortClause(0) As Framework.Histories.HistorySortCriteria
                    Dim UserSortClauses As New ArrayList
                    UserSortClauses.Add(New Framework.Histories.HistorySortCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.ListSortDirection.Ascending))
                    UserSortClauses.CopyTo(UserSortClause)

                    ' The window runs from midnight ten years before today to midnight today. Both
                    ' bounds come from Now.Date, so the time of day plays no part.
                    Dim lDateFrom As Date = Now.Date.AddYears(-10)
                    Dim lDateTo As Date = Now.Date

                    Dim UserFilterCriteria(0) As Framework.IFilterCriteria
                    Dim DateCriteria As Act.Framework.DateFilterCriteria = New Act.Framework.DateFilterCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), lDateFrom.Date, lDateTo.Date)
                    DateCriteria.UseShortDateTime = False
                    UserFilterCriteria(0) = New Act.Framework.FilterClause(DateCriteria)

                    Dim oList As Framework.Histories.HistoryList = HostFramework.Histories.GetHistories(UserSortClause, UserFilterCriteria)
                    ' IndexOfKey returns a negative index when the Guid is not in the list; this
                    ' is mapped to Nothing rather than indexing out of range.
                    Dim liIndex As Integer = oList.IndexOfKey(HistoryGuid)
                    If liIndex < 0 Then Return Nothing
                    Return oList.Item(liIndex)
                End If
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Searches the histories of the first non-null record among contact, company, group and
    ''' opportunity, in that order; the other arguments are ignored. Each branch first searches with
    ''' a filter for histDate's calendar day, then searches again with no date filter. Returns
    ''' Nothing when every record argument is Nothing or when the ID is found in neither list.
    ''' </summary>
    Public Shared Function xxxxxGetHistoryByGuidAndDate(ByVal HostFramework As ActFramework, ByVal cContact As Framework.Contacts.Contact, ByVal cCompany As Framework.Companies.Company, ByVal cGroup As Framework.Groups.Group, ByVal cOpportunity As Framework.Opportunities.Opportunity, ByVal HistoryGuid As Guid, ByVal histDate As Date) As Framework.Histories.History
        Try
            Dim oList As Framework.Histories.HistoryList = Nothing
            Dim oTargetHistory As Framework.Histories.History = HostFramework.Histories.GetHistory(HistoryGuid)

            ' The filter spans midnight of histDate to midnight of the next day. A histDate of
            ' 14:30 on a given day therefore covers that whole day.
            Dim fromDAte As Date = histDate.Date
            Dim toDate As Date = histDate.Date.AddDays(1)

            Dim FilterCriteria As Act.Framework.DateFilterCriteria = New Act.Framework.DateFilterCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), fromDAte.Date, toDate.Date)
            FilterCriteria.UseShortDateTime = False
            Dim UserFilterCriteria(0) As Framework.IFilterCriteria
            UserFilterCriteria(0) = New Act.Framework.FilterClause(FilterCriteria)


            If cContact IsNot Nothing Then
                oList = HostFramework.Histories.GetHistories(Nothing, cContact, UserFilterCriteria)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
                ' This unfiltered second pass still finds the history when its creation date is
                ' not on histDate's day, at the cost of loading every history of the contact.
                oList = HostFramework.Histories.GetHistories(Nothing, cContact)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            ElseIf cCompany IsNot Nothing Then
                ' The company and group overloads take an extra argument before the filters. It is
                ' left at its default here and in the group branch.
                oList = HostFramework.Histories.GetHistories(Nothing, cCompany, , UserFilterCriteria)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
                oList = HostFramework.Histories.GetHistories(Nothing, cCompany, , Nothing)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            ElseIf cGroup IsNot Nothing Then
                oList = HostFramework.Histories.GetHistories(Nothing, cGroup, , UserFilterCriteria)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
                oList = HostFramework.Histories.GetHistories(Nothing, cGroup, , Nothing)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            ElseIf cOpportunity IsNot Nothing Then
                ' For opportunities the filters go in the third position, as they do for contacts,
                ' with no skipped argument.
                oList = HostFramework.Histories.GetHistories(Nothing, cOpportunity, UserFilterCriteria)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
                oList = HostFramework.Histories.GetHistories(Nothing, cOpportunity, Nothing)
                If oList.Count > 0 Then
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            End If


            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Tries the contact, company, group and opportunity link tables in that order. For each, it
    ''' takes the first linked record, loads all of that record's histories sorted by creation date
    ''' ascending, and scans them for the ID. A miss at any stage, whether no link row, an
    ''' unresolved record or an ID not in the list, falls through to the next table. Returns Nothing
    ''' only after all four tables have been tried.
    ''' </summary>
    Public Shared Function GetHistoryByGuidForRestore(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As Framework.Histories.History
        Try
            Dim oDt As New DataTable
            Dim sSQLCmd As String
            sSQLCmd = "SELECT        CONTACT_HISTORY.CONTACTID " _
                    + "FROM           CONTACT_HISTORY " _
                        + "WHERE        (CONTACT_HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDt = Data.SQL.getSQLDataTable(HostFramework, DEFAULT_DATA_MODE, sSQLCmd, "History")
            If oDt.Rows.Count > 0 Then
                Dim cContact As Framework.Contacts.Contact = Nothing
                ' Only the first link row is used, so a history shared by several contacts is
                ' searched under one of them alone.
                cContact = Contacts.GetContactByGuid(HostFramework, New Guid(oDt.Rows(0).Item("CONTACTID").ToString))
                If cContact IsNot Nothing Then

                    ' Same one-element sort array as in the other lookups: one criterion, on
                    ' CREATE_DATE, ascending.
                    Dim UserSortClause(0) As Framework.Histories.HistorySortCriteria
                    Dim UserSortClauses As New ArrayList
                    UserSortClauses.Add(New Framework.Histories.HistorySortCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.ListSortDirection.Ascending))
                    UserSortClauses.CopyTo(UserSortClause)

                    Dim oList As Framework.Histories.HistoryList = HostFramework.Histories.GetHistories(UserSortClause, cContact)
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            End If


            ' This point is reached only when the contact path did not return. Each later block
            ' reassigns sSQLCmd and oDt from scratch.
            sSQLCmd = "SELECT        COMPANY_HISTORY.COMPANYID " _
                    + "FROM           COMPANY_HISTORY " _
                        + "WHERE        (COMPANY_HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDt = Data.SQL.getSQLDataTable(HostFramework, DEFAULT_DATA_MODE, sSQLCmd, "History")
            If oDt.Rows.Count > 0 Then
                Dim cCompany As Framework.Companies.Company = Nothing
                cCompany = Companies.GetCompanyByGuid(HostFramework, New Guid(oDt.Rows(0).Item("COMPANYID").ToString))
                If cCompany IsNot Nothing Then

                    Dim UserSortClause(0) As Framework.Histories.HistorySortCriteria
                    Dim UserSortClauses As New ArrayList
                    UserSortClauses.Add(New Framework.Histories.HistorySortCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.ListSortDirection.Ascending))
                    UserSortClauses.CopyTo(UserSortClause)

                    ' The empty argument and the trailing Nothing load the company's histories
                    ' without a filter, unlike the dated search in xxxxxGetHistoryByGuidAndDate.
                    Dim oList As Framework.Histories.HistoryList = HostFramework.Histories.GetHistories(UserSortClause, cCompany, , Nothing)
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            End If

            sSQLCmd = "SELECT        GROUP_HISTORY.GROUPID " _
                    + "FROM           GROUP_HISTORY " _
                        + "WHERE        (GROUP_HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDt = Data.SQL.getSQLDataTable(HostFramework, DEFAULT_DATA_MODE, sSQLCmd, "History")
            If oDt.Rows.Count > 0 Then
                Dim cGroup As Framework.Groups.Group = Nothing
                cGroup = Groups.GetGroupByGuid(HostFramework, New Guid(oDt.Rows(0).Item("GROUPID").ToString))
                If cGroup IsNot Nothing Then

                    Dim UserSortClause(0) As Framework.Histories.HistorySortCriteria
                    Dim UserSortClauses As New ArrayList
                    UserSortClauses.Add(New Framework.Histories.HistorySortCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.ListSortDirection.Ascending))
                    UserSortClauses.CopyTo(UserSortClause)

                    Dim oList As Framework.Histories.HistoryList = HostFramework.Histories.GetHistories(UserSortClause, cGroup, , Nothing)
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            End If

            ' This is the last link table tried. If it also misses, the method returns Nothing.
            sSQLCmd = "SELECT        OPPORTUNITY_HISTORY.OPPORTUNITYID " _
                    + "FROM           OPPORTUNITY_HISTORY " _
                        + "WHERE        (OPPORTUNITY_HISTORY.HISTORYID = '" + HistoryGuid.ToString + "')"

            oDt = Data.SQL.getSQLDataTable(HostFramework, DEFAULT_DATA_MODE, sSQLCmd, "History")
            If oDt.Rows.Count > 0 Then
                Dim cOpportunity As Framework.Opportunities.Opportunity = Nothing
                cOpportunity = Opportunities.GetOpportunityByGuid(HostFramework, New Guid(oDt.Rows(0).Item("OPPORTUNITYID").ToString))
                If cOpportunity IsNot Nothing Then

                    Dim UserSortClause(0) As Framework.Histories.HistorySortCriteria
                    Dim UserSortClauses As New ArrayList
                    UserSortClauses.Add(New Framework.Histories.HistorySortCriteria(GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.ListSortDirection.Ascending))
                    UserSortClauses.CopyTo(UserSortClause)

                    Dim oList As Framework.Histories.HistoryList = HostFramework.Histories.GetHistories(UserSortClause, cOpportunity)
                    For Each oHistory As Framework.Histories.History In oList
                        If oHistory.ID = HistoryGuid Then
                            Return oHistory
                        End If
                    Next
                End If
            End If


            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Delegates to the two-argument overload, which takes the same flag in the first position.
    ''' </summary>
    Public Shared Function GetHistoryMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetHistoryMergeFields(lShowColumnNames, HostFramework)
    End Function
    ''' <summary>
    ''' Builds one ObjectMergeField for each history field descriptor that has a display name.
    ''' Descriptors without one are left out. When lShowColumnNames is True, the label gets the
    ''' table and column appended. A descriptor with display name X, table T and column C is
    ''' labelled "X [T.C]" rather than "X".
    ''' </summary>
    Public Shared Function GetHistoryMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As ActFramework) As ArrayList
        ' MergeFields is declared As Object, so Add is late-bound. The value is returned as the
        ' ArrayList it was created as.
        Dim MergeFields As Object = New ArrayList
        For Each desc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
            If desc.DisplayName IsNot Nothing Then
                If lShowColumnNames = True Then
                    MergeFields.Add(New Objects.ObjectMergeField(desc.ColumnName, desc.DisplayName & " [" & desc.TableName & "." & desc.ColumnName & "]", desc.ColumnName, desc.DisplayName, Nothing, desc.TableName))
                Else
                    MergeFields.Add(New Objects.ObjectMergeField(desc.ColumnName, desc.DisplayName, desc.ColumnName, desc.DisplayName, Nothing, desc.TableName))
                End If
            End If
        Next
        Return MergeFields
    End Function

    ''' <summary>
    ''' Resolves a loose field name in stages and returns the first descriptor found, or Nothing.
    ''' Prefixes are stripped first, then six known column names are mapped to descriptor names,
    ''' then display name, name, column name and data member are tried. Last, the column part of a
    ''' dotted name is tried. For example, "History CREATE_DATE" becomes "CREATE_DATE" and then
    ''' resolves to the descriptor named CREATEDATE.
    ''' </summary>
    Public Shared Function GetHistoryFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As Framework.Histories.HistoryFieldDescriptor
        Try
            Dim oDesc As Framework.Histories.HistoryFieldDescriptor = Nothing

            ' The prefix test is case-insensitive, and everything up to the first space is
            ' dropped, so "history Regarding" becomes "Regarding".
            If sFieldName.ToUpper.StartsWith("HISTORY ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            ' 12 is the length of "TBL_HISTORY.", so "TBL_HISTORY.REGARDING" becomes "REGARDING".
            ' The test is case-insensitive, but the cut is by length.
            If sFieldName.ToUpper.StartsWith("TBL_HISTORY.") Then
                sFieldName = sFieldName.Substring(12)
            End If
            ' These six checks compare the upper-cased input, so "create_date" maps as well. The
            ' target names are compared case-insensitively by GetHistoryFieldDescriptorByName.
            If sFieldName.ToUpper = "CREATE_DATE" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "CREATEDATE")
            End If
            If sFieldName.ToUpper = "EDIT_DATE" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "EDITDATE")
            End If
            If sFieldName.ToUpper = "START_DATE_TIME" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "STARTDATE")
            End If
            If sFieldName.ToUpper = "END_DATE_TIME" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "ENDDATE")
            End If
            If sFieldName.ToUpper = "RECORD_MANAGER" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "ManageUserName")
            End If
            If sFieldName.ToUpper = "HISTORY_TYPE" Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, "HISTORYTYPE")
            End If

            ' Each stage runs only when the earlier ones found nothing. The Else branches return
            ' straight away, so an earlier match always wins over a later one.
            If oDesc Is Nothing Then
                oDesc = Histories.GetHistoryFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else : Return oDesc
            End If

            If oDesc Is Nothing Then
                oDesc = Histories.GetHistoryFieldDescriptorByName(HostFramework, sFieldName)
            Else : Return oDesc
            End If

            If oDesc Is Nothing Then
                oDesc = Histories.GetHistoryFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else : Return oDesc
            End If

            If oDesc Is Nothing Then
                ' GetHistoryFieldDescriptorByDataMember compares against Name, the same key used
                ' by the by-name stage above.
                oDesc = Histories.GetHistoryFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else : Return oDesc
            End If

            If oDesc Is Nothing Then
                ' For a dotted name such as "CONTACT.COMPANY", the table part is dropped and only
                ' "COMPANY" is matched by column name. Any exception in this stage is swallowed,
                ' so the method ends by returning Nothing instead of throwing.
                Try
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim tableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim columnName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If oDesc Is Nothing Then oDesc = Histories.GetHistoryFieldDescriptorByColumnName(HostFramework, columnName)

                    End If
                Catch ex As Exception
                End Try
            Else : Return oDesc
            End If

            If oDesc Is Nothing Then
                Return Nothing
            Else : Return oDesc
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Linear, case-insensitive scan that returns the first descriptor whose display name equals
    ''' the input. Descriptors with a null DisplayName are skipped. sDisplayName must not be
    ''' Nothing, since ToUpper is called on it.
    ''' </summary>
    Public Shared Function GetHistoryFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Framework.Histories.HistoryFieldDescriptor
        For Each oDesc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
            If oDesc.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = oDesc.DisplayName.ToUpper Then
                Return oDesc
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Despite the parameter name, the comparison is against the descriptor's Name,
    ''' case-insensitively, and the first match wins.
    ''' </summary>
    Public Shared Function GetHistoryFieldDescriptorByName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Framework.Histories.HistoryFieldDescriptor
        For Each oDesc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
            If sColumnName.ToUpper = oDesc.Name.ToUpper Then
                Return oDesc
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches the input against the descriptor's ColumnName, case-insensitively, and returns the
    ''' first match or Nothing.
    ''' </summary>
    Public Shared Function GetHistoryFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Framework.Histories.HistoryFieldDescriptor
        For Each oDesc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
            If sColumnName.ToUpper = oDesc.ColumnName.ToUpper Then
                Return oDesc
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches the input against the descriptor's Name, case-insensitively, and returns the first
    ''' match or Nothing.
    ''' </summary>
    Public Shared Function GetHistoryFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Framework.Histories.HistoryFieldDescriptor
        For Each oDesc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
            If sDatamember.ToUpper = oDesc.Name.ToUpper Then
                Return oDesc
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Adds a fixed set of history columns through the GridExColumnCreate extension, all under
    ''' HISTORY_TABLE. HISTORYID and ACCESSOR_ACTIVITY_CLEAREDID are always hidden; the other
    ''' columns follow lVisible. The columns are created in the order listed, and the grid's line,
    ''' alternating-row and colour styling is set last.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "HISTORYID", "HISTORYID", "HISTORYID", False)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "Attachment", "Attachment", "Attachment", lVisible)

            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "AssociationSummary", "AssociationSummary", "AssociationSummary", lVisible)

            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Duration, HISTORY_TABLE, "DURATIONSTRING", "DURATIONSTRING", "DurationString", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.DateTime, HISTORY_TABLE, "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.DateTime, HISTORY_TABLE, "EDIT_DATE", "EDIT_DATE", "Edited", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "HISTORY_TYPE", "HISTORY_TYPE", "Type", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "REGARDING", "REGARDING", "Regarding", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Memo, HISTORY_TABLE, "DETAILS", "DETAILS", "Details", lVisible)
            ' Columns are looked up by HISTORY_TABLE, a space and the field name. The null checks
            ' leave the width and line settings untouched if no column has that key.
            If GridEx.RootTable.Columns(HISTORY_TABLE & " " & "REGARDING") IsNot Nothing Then
                ' Regarding is 400 wide and Details 300, and each shows up to four lines of text
                ' per cell.
                GridEx.RootTable.Columns(HISTORY_TABLE & " " & "REGARDING").Width = 400
                GridEx.RootTable.Columns(HISTORY_TABLE & " " & "REGARDING").MaxLines = 4
            End If
            If GridEx.RootTable.Columns(HISTORY_TABLE & " " & "DETAILS") IsNot Nothing Then
                GridEx.RootTable.Columns(HISTORY_TABLE & " " & "DETAILS").Width = 300
                GridEx.RootTable.Columns(HISTORY_TABLE & " " & "DETAILS").MaxLines = 4
            End If

            ' The columns after Details are still added after the sizing above, so they keep the
            ' default width.
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Duration, HISTORY_TABLE, "DURATION", "DURATION", "Duration", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.DateTime, HISTORY_TABLE, "START_DATE_TIME", "START_DATE_TIME", "Started", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.DateTime, HISTORY_TABLE, "END_DATE_TIME", "END_DATE_TIME", "Ended", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "RECORD_MANAGER", "RECORD_MANAGER", "Manager", lVisible)
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "ACCESSOR_ACTIVITY_CLEAREDID", "ACCESSOR_ACTIVITY_CLEAREDID", "ClearedID", False)
            GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
            GridEx.AlternatingColors = True
            GridEx.AlternatingRowFormatStyle.BackColor = Color.FloralWhite

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Adds a hidden HISTORYID column, then one column per framework field descriptor. Each column
    ''' uses the descriptor's own field type, is keyed and captioned by its display name, and
    ''' follows lVisible.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            GridEx.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, "HISTORYID", "HISTORYID", "HISTORYID", False)
            For Each desc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                GridEx.GridExColumnCreate(desc.ACTFieldType, HISTORY_TABLE, desc.DisplayName, desc.DisplayName, desc.DisplayName, lVisible)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When CustomColumns is True, six visible columns are added first. Their keys are
    ''' HISTORY_TABLE, a space and a label, for example "&lt;table&gt; Regarding". After that, one
    ''' column is added for every field descriptor, always hidden and keyed by display name.
    ''' </summary>
    Public Shared Sub AddColumnsFromDescriptors(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal CustomColumns As Boolean)
        Try
            If CustomColumns = True Then
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, HISTORY_TABLE + " Type", HISTORY_TABLE + " Type", "Type", True)
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, HISTORY_TABLE + " Type Description", HISTORY_TABLE + " Type Description", "Type Description", True)
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, HISTORY_TABLE + " Details", HISTORY_TABLE + " Details", "Details", True)
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.DateTime, HISTORY_TABLE, HISTORY_TABLE + " CreateDate", HISTORY_TABLE + " CreateDate", "CreateDate", True)
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.Text, HISTORY_TABLE, HISTORY_TABLE + " CreateUserName", HISTORY_TABLE + " CreateUserName", "CreateUserName", True)
                ' Regarding is created here with the Memo type, while Details is Text, which is
                ' the reverse of the types used in AddColumnsForDefaultLayout.
                mGrid.GridExColumnCreate(Framework.Database.FieldDataType.Memo, HISTORY_TABLE, HISTORY_TABLE + " Regarding", HISTORY_TABLE + " Regarding", "Regarding", True)
            End If
            For Each desc As Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                mGrid.GridExColumnCreate(desc.ACTFieldType, HISTORY_TABLE, desc.DisplayName, desc.DisplayName, desc.DisplayName, False)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
