' Builds SQL queries for a grid view of opportunities, groups, companies or unified history, runs
' them, and returns the results as a DataSet. Each builder writes its clauses into the shared
' SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere and SQLCurrentOrder fields, so error logging
' and later steps see the last query built. The join is chosen from HostTableName and
' EntityTabMode. The opportunity, group and company builders then drop rows that repeat an entity
' key. Every builder logs failures and returns an empty DataSet rather than raising.
Imports Act.Framework
Imports Act.Framework.ActivityLibrary
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data

Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports DevComponents.DotNetBar
Imports Act.Shared.Collections

Imports System.Collections.Generic

Imports System.Data.SqlClient
Imports System.Collections

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Components "

    ''' <summary>
    ''' Replaces the activity list, rebuilds the shared oDSEntitySubItems from it with no
    ''' single-record filter, then rebinds. Any error is only logged, so the grid keeps its previous
    ''' contents.
    ''' </summary>
    Public Sub RefreshListForCalendar(ByVal activityList As ActivityList)
        Try
            ' The list must be set before GetCustomDataSetActivities runs, because that call reads
            ' CurrentActivityList.
            Me.CurrentActivityList = activityList
            oDSEntitySubItems = GetCustomDataSetActivities("")
            RefreshDataBindings(True)
        Catch ex As Exception
            LogError.Write(ex, "RefreshListForCalendar")
        End Try

    End Sub

    ''' <summary>
    ''' Returns opportunities related to the host entity, or one record when WhereStringForOneRecord
    ''' is given. The result is stored in the shared oDSEntitySubItems field as well as returned.
    ''' </summary>
    Private Function GetCustomDataSetOpportunities(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            ' An empty sort string means the user chose no sort, so opportunity name becomes the
            ' only key.
            SQLCurrentOrder = GetSortStringFromCriteria(ACTTableName.OPPORTUNITY)

            If SQLCurrentOrder = String.Empty Then
                SQLCurrentOrder = "ORDER BY OPPORTUNITY.OPPORTUNITY_NAME ASC"
            Else
                ' Name is appended as a tiebreaker unless it is already a key, written either as a
                ' table column or as the spaced grid alias. For example, "ORDER BY [CONTACT
                ' CONTACT] ASC" becomes "ORDER BY [CONTACT CONTACT] ASC,
                ' OPPORTUNITY.OPPORTUNITY_NAME ASC".
                If Not SQLCurrentOrder.ToUpper.Contains("OPPORTUNITY.OPPORTUNITY_NAME") And Not SQLCurrentOrder.ToUpper.Contains("OPPORTUNITY OPPORTUNITY_NAME") Then SQLCurrentOrder &= ", OPPORTUNITY.OPPORTUNITY_NAME ASC"
            End If

            SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, ACTTableName.OPPORTUNITY.ToString)

            Dim strEntityName As String = EntityName.Replace(" ", "")

            Dim strCustomCode As String
            ' The All case sets neither FROM nor WHERE, so the query reuses whatever those shared
            ' fields hold from the previous build.
            Select Case EntityTabMode
                Case GallanexEnumorators.EntityTabMode.All
                    'DO NOTHING
                Case GallanexEnumorators.EntityTabMode.Primary
                    ' When opportunities are the host, a given one-record filter takes priority;
                    ' otherwise the filter comes from the UI.
                    If HostTableName = ACTTableName.OPPORTUNITY Then
                        SQLCurrentFrom = "FROM  OPPORTUNITY "
                        If WhereStringForOneRecord <> String.Empty Then
                            SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                        Else
                            SQLCurrentWhere = GetWhereStringFromUI(ACTTableName.OPPORTUNITY)

                        End If
                    ElseIf HostTableName = ACTTableName.CONTACT Then
                        ' With a contact host, the select is prefixed with the contact id aliased
                        ' as [Contact CONTACTID], and rows come from the CONTACT_OPPORTUNITY link
                        ' table. No UI filter is applied on this path.
                        Dim strSELECT As String = GetSelectStringfromGridEx("OPPORTUNITY")
                        SQLCurrentSelect = "SELECT        CONTACT_OPPORTUNITY.CONTACTID as [Contact CONTACTID] " & _
                                           IIf(strSELECT = String.Empty, "", ", " & strSELECT)

                        SQLCurrentFrom = "FROM            OPPORTUNITY, CONTACT_OPPORTUNITY "

                        SQLCurrentWhere = "WHERE        CONTACT_OPPORTUNITY.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID "
                    Else


                        SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, ACTTableName.OPPORTUNITY.ToString)

                        SQLCurrentFrom = "FROM  OPPORTUNITY "

                        ' Any other host gets the opportunity columns for that host, plus a
                        ' not-null condition so WHERE is never empty.
                        SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                        If SQLCurrentWhere = String.Empty Then
                            SQLCurrentWhere = "WHERE OPPORTUNITY.OPPORTUNITYID is not null"
                        Else
                            SQLCurrentWhere &= " AND OPPORTUNITY.OPPORTUNITYID is not null"
                        End If
                    End If
                Case Else
                    SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, ACTTableName.OPPORTUNITY.ToString)

                    ' The mode name itself supplies the link table, as "<mode>_Opportunity",
                    ' joined on OPPORTUNITYID.
                    strCustomCode = "OPPORTUNITY_" & EntityName.Replace(" ", "")
                    If strCustomCode.Length > 27 Then strCustomCode = strCustomCode.Substring(0, 27)
                    SQLCurrentFrom = "FROM  OPPORTUNITY, " & EntityTabMode.ToString & "_Opportunity "
                    SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                    If SQLCurrentWhere = String.Empty Then
                        SQLCurrentWhere = "WHERE OPPORTUNITY.OPPORTUNITYID = " & EntityTabMode.ToString & "_OPPORTUNITY.OPPORTUNITYID"
                    Else
                        SQLCurrentWhere &= " AND OPPORTUNITY.OPPORTUNITYID = " & EntityTabMode.ToString & "_OPPORTUNITY.OPPORTUNITYID"
                    End If

                    ' SQLCurrentWhere was filled just above, so this always takes the AND branch.
                    If SQLCurrentWhere = String.Empty Then
                        SQLCurrentWhere = "WHERE OPPORTUNITY.OPPORTUNITYID is not null"
                    Else
                        SQLCurrentWhere &= " AND OPPORTUNITY.OPPORTUNITYID is not null"
                    End If

            End Select

            Try

                ' An empty connection string routes the query through the host framework;
                ' otherwise it goes straight to the configured connection.
                If StartUpConnectString = String.Empty Then
                    oDSEntitySubItems = SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                Else
                    oDSEntitySubItems = SQL.getSQLDataSet(StartUpConnectString, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                End If

                ' The key column uses the "<Table> <Column>" alias form. For EntityName
                ' "Opportunity" the column is "Opportunity OpportunityID".
                Dim SQLCurrentPrimaryKeyEntity As String = EntityName & " " & EntityName & "ID"

                ' Keeps the first row for each key value and marks later repeats. A DBNull key
                ' reads as an empty string, so only the first null-key row survives.
                Dim dic As New Dictionary(Of String, String)
                Dim arrDrToDelete As New ArrayList
                For Each dr As DataRow In oDSEntitySubItems.Tables(0).Rows
                    Dim strCurrentCompanyID As String = dr(SQLCurrentPrimaryKeyEntity).ToString
                    If dic.ContainsKey(strCurrentCompanyID) Then
                        arrDrToDelete.Add(dr)
                    Else
                        dic.Add(strCurrentCompanyID, strCurrentCompanyID)
                    End If
                Next

                ' Rows are removed after the scan, because removing them inside the For Each over
                ' Rows would break the enumeration.
                For Each dr As DataRow In arrDrToDelete
                    oDSEntitySubItems.Tables(0).Rows.Remove(dr)
                Next

                ' Product names are not a database column here, so sorting by them requires
                ' filling the column row by row and sorting in memory.
                If SQLCurrentOrder.ToUpper.Contains("OPPORTUNITY PRODUCT") Then
                    'You have to extract products
                    If usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY PRODUCT").Visible Then
                        ' A one-element array whose single entry stays Nothing if no descriptor
                        ' named TBL_PRODUCTSERVICE.NAME is found.
                        Dim arrSortCriteria(0) As SortCriteria

                        'lets build the primary key field from the fields
                        Dim oMutableFieldPrimary As MutableEntityFieldDescriptor = Nothing
                        Dim oMutableFields = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                        For Each oMutableField As MutableEntityFieldDescriptor In oMutableFields
                            If oMutableField.Name = "TBL_PRODUCTSERVICE.NAME" Then
                                oMutableFieldPrimary = oMutableField
                                Exit For
                            End If
                        Next

                        If oMutableFieldPrimary IsNot Nothing Then
                            Dim oSortCriteria As New SortCriteria(oMutableFieldPrimary, System.ComponentModel.ListSortDirection.Ascending)
                            arrSortCriteria(0) = oSortCriteria
                        End If

                        ' Each row's opportunity is loaded by its id, and its products, sorted by
                        ' name, are joined with ", ", such as "Widget, Service Plan".
                        For Each oDr As DataRow In oDSEntitySubItems.Tables(0).Rows

                            Dim oOpp As Opportunity = GetOpportunityByGuid(Me.HostFramework, oDr("OPPORTUNITY OPPORTUNITYID").ToString)


                            If oOpp.GetProducts(arrSortCriteria) IsNot Nothing Then
                                Dim strProducts As String = String.Empty
                                For Each oProduct As OpportunityProduct In oOpp.GetProducts(arrSortCriteria)
                                    strProducts &= IIf(strProducts = String.Empty, "", ", ") & oProduct.Name
                                Next
                                oDr("OPPORTUNITY PRODUCT") = strProducts
                            End If

                        Next
                    End If

                    'GetCustomDataSetOpportunities: sort the dataset because accentuated characters are sent at the end
                    Dim dvwTemp As New DataView(oDSEntitySubItems.Tables(0))
                    ' Only an explicit "[OPPORTUNITY PRODUCT] ASC" sorts ascending; any other
                    ' ordering that mentions the column sorts descending. This sort runs even when
                    ' the column is hidden and was never filled.
                    If SQLCurrentOrder.ToUpper.Contains("[OPPORTUNITY PRODUCT] ASC") Then
                        dvwTemp.Sort = "OPPORTUNITY PRODUCT"
                    Else
                        dvwTemp.Sort = "OPPORTUNITY PRODUCT DESC"
                    End If
                    ' ToTable copies the view in its sorted order, and that copy replaces the
                    ' fetched table as the dataset's only table.
                    Dim dtblTemp As DataTable = dvwTemp.ToTable
                    oDSEntitySubItems.Tables.Clear()
                    oDSEntitySubItems.Tables.Add(dtblTemp)

                    Return oDSEntitySubItems
                Else
                    Return oDSEntitySubItems
                End If

            Catch ex As Exception
                ' Errors from the query or post-processing are logged with the exact SQL pieces
                ' built so far; control then falls through to the empty DataSet.
                LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        ' Reached only after an error, so callers receive an empty DataSet with no tables rather
        ' than Nothing.
        Return New DataSet
    End Function


    ''' <summary>
    ''' Returns groups for the host entity, or one record when WhereStringForOneRecord is given. The
    ''' local oDSEntitySubItems here shadows the shared field, so the field is not updated.
    ''' </summary>
    Private Function GetCustomDataSetGroups(ByVal WhereStringForOneRecord As String) As DataSet
        Try

            SQLCurrentOrder = GetSortStringFromCriteria(ACTTableName.GROUP)

            If SQLCurrentOrder = String.Empty Then
                ' Square brackets are needed because GROUP is a reserved SQL word; the tiebreaker
                ' check below looks for the bracketed form.
                SQLCurrentOrder = "ORDER BY [GROUP].GROUP_NAME ASC"

            Else
                If Not SQLCurrentOrder.ToUpper.Contains("[GROUP].GROUP_NAME") And Not SQLCurrentOrder.ToUpper.Contains("GROUP GROUP_NAME") Then SQLCurrentOrder &= ", [GROUP].GROUP_NAME ASC"
            End If


            SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, ACTTableName.GROUP.ToString)

            Dim strEntityName As String = EntityName.Replace(" ", "")
            Dim strCustomCode As String

            If HostTableName = ACTTableName.GROUP Then
                SQLCurrentFrom = "FROM  [GROUP] "
                If WhereStringForOneRecord <> String.Empty Then
                    SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                Else
                    SQLCurrentWhere = GetWhereStringFromUI(ACTTableName.GROUP)
                End If
            Else
                ' The link table name is "GROUP_" plus the entity name without spaces, capped at
                ' 27 characters. For example, "Customer Service Requests" gives
                ' "GROUP_CustomerServiceReques", while the entity table keeps its full name.
                strCustomCode = "GROUP_" & EntityName.Replace(" ", "")
                If strCustomCode.Length > 27 Then strCustomCode = strCustomCode.Substring(0, 27)

                ' The right outer join yields entity rows with no group as nulls in [GROUP]
                ' columns; the not-null condition below removes them.
                SQLCurrentFrom = "FROM  [GROUP] " &
                                 "INNER JOIN [" & strCustomCode & "] ON [" & strCustomCode & "].[GROUPID] = [GROUP].[GROUPID] " &
                                    " RIGHT OUTER JOIN [" & strEntityName & "] " &
                                 "ON [" & strCustomCode & "].[" & strEntityName & "ID] = [" & strEntityName & "].[" & strEntityName & "ID] "

                SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                If SQLCurrentWhere = String.Empty Then
                    SQLCurrentWhere = "WHERE [GROUP].[GROUPID] is not null"
                Else
                    SQLCurrentWhere &= " AND [GROUP].[GROUPID] is not null"
                End If
            End If


            Try

                Dim oDSEntitySubItems As DataSet
                If StartUpConnectString = String.Empty Then
                    oDSEntitySubItems = SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                Else
                    oDSEntitySubItems = SQL.getSQLDataSet(StartUpConnectString, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                End If


                ' Same de-duplication as for opportunities: the first row per "<Entity>
                ' <Entity>ID" value is kept.
                Dim SQLCurrentPrimaryKeyEntity As String = EntityName & " " & EntityName & "ID"

                Dim dic As New Dictionary(Of String, String)
                Dim arrDrToDelete As New ArrayList
                For Each dr As DataRow In oDSEntitySubItems.Tables(0).Rows
                    Dim strCurrentCompanyID As String = dr(SQLCurrentPrimaryKeyEntity).ToString
                    If dic.ContainsKey(strCurrentCompanyID) Then
                        arrDrToDelete.Add(dr)
                    Else
                        dic.Add(strCurrentCompanyID, strCurrentCompanyID)
                    End If
                Next

                For Each dr As DataRow In arrDrToDelete
                    oDSEntitySubItems.Tables(0).Rows.Remove(dr)
                Next
                ' The first column becomes the primary key, so it must be unique and non-null
                ' after de-duplication; if it is not, the exception is logged and an empty DataSet
                ' is returned.
                oDSEntitySubItems.Tables(0).PrimaryKey = New DataColumn() {oDSEntitySubItems.Tables(0).Columns(0)}
                Return oDSEntitySubItems


            Catch ex As Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try

        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function

    ''' <summary>
    ''' Returns companies for the host entity, or one record when WhereStringForOneRecord is given.
    ''' It follows the same steps as the group builder but writes table names without brackets.
    ''' </summary>
    Private Function GetCustomDataSetCompanies(ByVal WhereStringForOneRecord As String) As DataSet
        Try

            SQLCurrentOrder = GetSortStringFromCriteria(ACTTableName.COMPANY)

            If SQLCurrentOrder = String.Empty Then
                SQLCurrentOrder = "ORDER BY COMPANY.COMPANY ASC"
            Else
                ' Either "COMPANY.COMPANY" or the alias "COMPANY COMPANY" counts as already
                ' sorting by name; otherwise company name is appended as the last key.
                If Not SQLCurrentOrder.ToUpper.Contains("COMPANY.COMPANY") And Not SQLCurrentOrder.ToUpper.Contains("COMPANY COMPANY") Then SQLCurrentOrder &= ", COMPANY.COMPANY ASC"
            End If


            SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, ACTTableName.COMPANY.ToString)

            Dim strEntityName As String = EntityName.Replace(" ", "")
            Dim strCustomCode As String


            If HostTableName = ACTTableName.COMPANY Then
                SQLCurrentFrom = "FROM  COMPANY "
                If WhereStringForOneRecord <> String.Empty Then
                    SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                Else
                    SQLCurrentWhere = GetWhereStringFromUI(ACTTableName.COMPANY)
                End If
            Else
                ' Builds the link table name from "COMPANY_" plus the spaceless entity name, cut
                ' to 27 characters when longer.
                strCustomCode = "COMPANY_" & EntityName.Replace(" ", "")
                If strCustomCode.Length > 27 Then strCustomCode = strCustomCode.Substring(0, 27)

                ' Companies are joined through the link table to the entity, and the not-null
                ' condition below drops entity rows that have no company.
                SQLCurrentFrom = "FROM  COMPANY " & _
                                 "INNER JOIN " & strCustomCode & " ON " & strCustomCode & ".COMPANYID = COMPANY.COMPANYID " & _
                                 " RIGHT OUTER JOIN " & strEntityName & " " & _
                                 "ON " & strCustomCode & "." & strEntityName & "ID = " & strEntityName & "." & strEntityName & "ID "

                SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
                If SQLCurrentWhere = String.Empty Then
                    SQLCurrentWhere = "WHERE COMPANY.COMPANYID is not null"
                Else
                    SQLCurrentWhere &= " AND COMPANY.COMPANYID is not null"
                End If
            End If

            Try

                Dim oDSEntitySubItems As DataSet
                If StartUpConnectString = String.Empty Then
                    oDSEntitySubItems = SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                Else
                    oDSEntitySubItems = SQL.getSQLDataSet(StartUpConnectString, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                End If

                ' For EntityName "Company" the key column is "Company CompanyID"; later rows
                ' repeating a value are removed.
                Dim SQLCurrentPrimaryKeyEntity As String = EntityName & " " & EntityName & "ID"

                Dim dic As New Dictionary(Of String, String)
                Dim arrDrToDelete As New ArrayList
                For Each dr As DataRow In oDSEntitySubItems.Tables(0).Rows
                    Dim strCurrentCompanyID As String = dr(SQLCurrentPrimaryKeyEntity).ToString
                    If dic.ContainsKey(strCurrentCompanyID) Then
                        arrDrToDelete.Add(dr)
                    Else
                        dic.Add(strCurrentCompanyID, strCurrentCompanyID)
                    End If
                Next

                For Each dr As DataRow In arrDrToDelete
                    oDSEntitySubItems.Tables(0).Rows.Remove(dr)
                Next
                ' Setting the key fails if column 0 still holds duplicates or nulls, and that
                ' failure is caught below.
                oDSEntitySubItems.Tables(0).PrimaryKey = New DataColumn() {oDSEntitySubItems.Tables(0).Columns(0)}
                Return oDSEntitySubItems

            Catch ex As Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function


    ''' <summary>
    ''' Folds dr2 into dr1 for columns named "&lt;TableName&gt; &lt;field&gt;", skipping Guid and
    ''' DateTime columns and DBNull values in dr2. It always returns True, including after a logged
    ''' error.
    ''' </summary>
    Private Function MergeRows(ByVal TableName As String, ByVal dr1 As DataRow, ByVal dr2 As DataRow) As Boolean
        Try
            For Each oColumn As DataColumn In dr1.Table.Columns
                If oColumn.ColumnName.StartsWith(TableName & " ") Then
                    If oColumn.DataType IsNot System.Type.GetType("System.Guid") And oColumn.DataType IsNot System.Type.GetType("System.DateTime") Then

                        If dr2(oColumn.ColumnName) IsNot DBNull.Value Then
                            ' An empty dr1 value takes dr2's value. A String cell copies dr2 as
                            ' text; a DBNull cell, which also reads as empty, copies the raw
                            ' value.
                            If dr1(oColumn.ColumnName).ToString = String.Empty Then
                                If TypeOf (dr1(oColumn.ColumnName)) Is String Then
                                    dr1(oColumn.ColumnName) = dr2(oColumn.ColumnName).ToString
                                Else
                                    dr1(oColumn.ColumnName) = dr2(oColumn.ColumnName)
                                End If
                            Else
                                If TypeOf (dr1(oColumn.ColumnName)) Is String Then
                                    ' Text is appended only when dr2's text is not already a
                                    ' substring. For example, "Alpha" with "Beta" gives "Alpha,
                                    ' Beta", but "Alpha" with "Alp" is unchanged. Non-string
                                    ' values already set are kept as they are.
                                    If Not dr1(oColumn.ColumnName).ToString.Contains(dr2(oColumn.ColumnName)) Then
                                        dr1(oColumn.ColumnName) = dr1(oColumn.ColumnName).ToString & ", " & dr2(oColumn.ColumnName).ToString
                                    End If
                                Else
                                End If

                            End If
                        End If

                    End If

                End If

            Next
        Catch ex As Exception
            LogError.Write(ex, "MergeRows: " & TableName)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Combines history attached directly to a group or company with history of the contacts in it,
    ''' using two queries merged into the shared oDSEntitySubItems. Unlike the other builders, both
    ''' queries always go through HostFramework.
    ''' </summary>
    Private Function GetCustomDataSetUnifiedHistory(ByVal WhereStringForOneRecord As String) As DataSet
        Try

            ' Clears all shared clause fields, including SQLGroupBy, so nothing from a previous
            ' build leaks into this one.
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty
            SQLGroupBy = String.Empty
            SQLCurrentOrder = String.Empty


            SQLCurrentOrder = GetSortStringFromEntitySortCriteria()
            SQLCurrentSelect = GetSelectGroupbyStringfromGridEx(ACTTableName.HISTORY, "ALL", False)
            ' DISTINCT is added only when the select list begins with a bracketed column, to drop
            ' rows duplicated by the joins.
            If SQLCurrentSelect.StartsWith("SELECT [") Then
                SQLCurrentSelect = SQLCurrentSelect.Replace("SELECT [", "SELECT DISTINCT [")
            End If
            Dim strEntityName As String = EntityName.Replace(" ", "")
            ' This FROM is overwritten in both branches below before any query runs.
            SQLCurrentFrom = "FROM " & GetFromStringFromACT(ACTTableName.HISTORY) & " "
            ' Filter precedence: an explicit one-record filter, then the grid's filter row if
            ' filtering is on, then the filter editor's condition. If building either UI filter
            ' throws, the generic UI filter for HISTORY is used.
            If WhereStringForOneRecord <> String.Empty Then
                SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)
            Else
                Try
                    If Me.usrGridExGeneric.GridEX.FilterMode <> FilterMode.None Then

                        SQLCurrentWhere = SQLWhereStringfromUI(ConvertFilterRowToString(Me.usrGridExGeneric.GridEX))
                    Else
                        SQLCurrentWhere = SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
                    End If
                Catch exx As Exception
                    SQLCurrentWhere = GetWhereStringFromUI(ACTTableName.HISTORY)
                End Try
            End If

            Try

                Dim useGroupOnlyNotContacCompany As Boolean = True
                ' In group mode, the sort is passed only if it refers to a " [HISTORY " column,
                ' since other columns may be absent from this query.
                If EntityTabMode = GallanexEnumorators.EntityTabMode.GROUP Then
                    SQLCurrentFrom = "FROM HISTORY " & _
                                           " LEFT JOIN GROUP_HISTORY ON GROUP_HISTORY.HISTORYID = HISTORY.HISTORYID " & _
                                           " LEFT JOIN [GROUP] ON GROUP_HISTORY.GROUPID = [GROUP].GROUPID "

                    oDSEntitySubItems = SQL.getSQLDataSet(Me.HostFramework, _
                                                          Me.EntityDataMode, _
                                                          SQLCurrentSelect, _
                                                          SQLCurrentFrom, _
                                                          SQLCurrentWhere, _
                                                          IIf(SQLCurrentOrder.Contains(" [HISTORY "), SQLCurrentOrder, ""))



                Else
                    ' Outside group mode, history is reached through COMPANY_HISTORY, and the sort
                    ' is passed unchanged.
                    SQLCurrentFrom = "FROM HISTORY " & _
                                           " LEFT JOIN COMPANY_HISTORY ON COMPANY_HISTORY.HISTORYID = HISTORY.HISTORYID " & _
                                           " LEFT JOIN COMPANY ON COMPANY_HISTORY.COMPANYID = COMPANY.COMPANYID "

                    oDSEntitySubItems = SQL.getSQLDataSet(Me.HostFramework, _
                                                          Me.EntityDataMode, _
                                                          SQLCurrentSelect, _
                                                          SQLCurrentFrom, _
                                                          SQLCurrentWhere, _
                                                          SQLCurrentOrder)
                End If

                ' The second query selects contact-shaped columns, so its rows carry contact
                ' fields that the first query lacks.
                SQLCurrentSelect = ACTData.GetSelectStringfromGridEx("CONTACT", True)

                Dim useGroupAndContact As Boolean = True
                If EntityTabMode = GallanexEnumorators.EntityTabMode.GROUP Then
                    ' The second FROM has no GROUP_HISTORY table, so a group condition on it is
                    ' redirected to [GROUP]. String.Replace is case-sensitive, so only this exact
                    ' spelling is rewritten.
                    SQLCurrentWhere = SQLCurrentWhere.Replace("[GROUP_History].[GROUPID]", "[GROUP].[GROUPID]")
                    ' Contact history is found through group membership: group to contact to
                    ' CONTACT_HISTORY to HISTORY.
                    SQLCurrentFrom = "FROM GROUP_CONTACT " & _
                           " INNER Join CONTACT ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID " & _
                           " INNER Join [GROUP] ON GROUP_CONTACT.GROUPID = [GROUP].GROUPID " & _
                           " INNER Join CONTACT_HISTORY ON CONTACT_HISTORY.CONTACTID = CONTACT.CONTACTID " & _
                           " INNER Join HISTORY ON HISTORY.HISTORYID = CONTACT_HISTORY.HISTORYID "

                    ' Merge matches tables by name. Without a primary key it appends the
                    ' contact-history rows rather than combining rows with equal ids.
                    oDSEntitySubItems.Merge(SQL.getSQLDataSet(Me.HostFramework, _
                                              Me.EntityDataMode, _
                                              SQLCurrentSelect, _
                                              SQLCurrentFrom, _
                                              SQLCurrentWhere, _
                                              IIf(SQLCurrentOrder.Contains(" [HISTORY "), SQLCurrentOrder, "")
                                              ))

                Else
                    ' Outside group mode, contact history is found through company membership:
                    ' company to contact to CONTACT_HISTORY to HISTORY.
                    SQLCurrentFrom = "FROM COMPANY " & _
                             " INNER JOIN COMPANY_CONTACT ON COMPANY.COMPANYID = COMPANY_CONTACT.COMPANYID " & _
                             " INNER JOIN CONTACT ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID " & _
                             " INNER JOIN CONTACT_HISTORY ON CONTACT_HISTORY.CONTACTID = CONTACT.CONTACTID" &
                     " INNER JOIN HISTORY ON HISTORY.HISTORYID = CONTACT_HISTORY.HISTORYID"

                    oDSEntitySubItems.Merge(SQL.getSQLDataSet(Me.HostFramework, _
                                                          Me.EntityDataMode, _
                                                          SQLCurrentSelect, _
                                                          SQLCurrentFrom, _
                                                          SQLCurrentWhere, _
                                                          SQLCurrentOrder))

                End If

                ' No de-duplication is done here; a history item linked both directly and through
                ' a contact can appear twice.
                Return oDSEntitySubItems

            Catch ex As Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try

        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        ' Reached only after a logged error, so the caller gets an empty DataSet rather than
        ' Nothing.
        Return New DataSet
    End Function

#End Region

End Class
