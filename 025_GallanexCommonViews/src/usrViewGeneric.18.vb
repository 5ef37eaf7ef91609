' Builds the data sets behind a generic grid view when the host table is contacts, companies,
' groups or opportunities, assembling SELECT, FROM, WHERE and ORDER BY fragments into the
' control's SQLCurrent* fields and passing them to getSQLDataSet. Each builder takes its column
' list and sort from the grid. It queries the host table alone when HostTableName is that table,
' and otherwise joins through a link table to the table named by EntityName. With
' SQLSelectDistinct set, rows sharing an entity ID are folded into the first such row by MergeRows
' and then removed. Failures are logged with the last fragments built, and an empty DataSet is
' returned.
Option Strict Off
Option Explicit On

Imports Act.Framework
Imports Act.Framework.base
Imports Act.Framework.Global
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Act.Shared
Imports Act.Shared.Collections
Imports Janus.Windows.UI.Dock
Imports System.Collections.Generic
Imports System.Data
Imports System.ComponentModel

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Properties. "

#End Region
#Region " Custom procedures dataset calls for particular entities. "
    ''' <summary>
    ''' Returns contact rows for the view. The SQLCurrent* fields are overwritten on each call, so
    ''' anything reading them afterwards sees this query. When CONTACT is the host, a non-empty
    ''' WhereStringForOneRecord narrows the result through SQLWhereStringfromUI; otherwise the
    ''' filter comes from GetWhereStringFromUI for the CONTACT table.
    ''' </summary>
    Private Function GetCustomDataSetContacts(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Me.SQLCurrentOrder = GetSortStringFromGridEx()
            ' With no sort on the grid, results fall back to contact name order so the row order
            ' stays fixed between refreshes.
            If Me.SQLCurrentOrder = String.Empty Then
                Me.SQLCurrentOrder = "ORDER BY CONTACT.CONTACT ASC"
            Else
                ' The contact name is added as a final tiebreaker unless the sort already names
                ' it, in table.column form or in the alias form with a space. The test is a
                ' substring match on the upper-cased text, so "ORDER BY CONTACT.CITY ASC" becomes
                ' "ORDER BY CONTACT.CITY ASC, CONTACT.CONTACT ASC".
                If Not Me.SQLCurrentOrder.ToUpper.Contains("CONTACT.CONTACT") And Not Me.SQLCurrentOrder.ToUpper.Contains("CONTACT CONTACT") Then
                    Me.SQLCurrentOrder = Me.SQLCurrentOrder & ", " & "CONTACT.CONTACT ASC"
                End If
            End If
            Me.SQLCurrentSelect = GetSelectStringfromGridEx(Me.HostTableName, "CONTACT")
            ' The entity name with spaces removed serves both as the entity table name and as the
            ' prefix of its ID column.
            Dim EntityNameNoSpaces As String = Me.EntityName.Replace(" ", "")
            Dim EntityNameLinkTableNoSpaces As String
            If Me.HostTableName = ACTData.ACTTableName.CONTACT Then
                Me.SQLCurrentFrom = "FROM  CONTACT "
                If WhereStringForOneRecord <> String.Empty Then
                    Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                Else
                    Me.SQLCurrentWhere = Me.GetWhereStringFromUI(Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT)
                End If
            Else
                ' The link table is "CONTACT_" plus the entity name without spaces, cut to 27
                ' characters. Example: "Service Request History" gives
                ' "CONTACT_ServiceRequestHistory" (29 characters), which is cut to
                ' "CONTACT_ServiceRequestHisto". The entity table name itself is not cut.
                EntityNameLinkTableNoSpaces = "CONTACT_" & Me.EntityName.Replace(" ", "")
                If EntityNameLinkTableNoSpaces.Length > 27 Then
                    EntityNameLinkTableNoSpaces = EntityNameLinkTableNoSpaces.Substring(0, 27)
                End If
                ' The inner join keeps only link rows that have a contact. The right outer join
                ' then returns every entity row, with null contact columns where no link exists.
                Me.SQLCurrentFrom = "FROM  CONTACT INNER JOIN " & EntityNameLinkTableNoSpaces & " ON " & EntityNameLinkTableNoSpaces & ".CONTACTID = CONTACT.CONTACTID  RIGHT OUTER JOIN " & EntityNameNoSpaces & " ON " & EntityNameLinkTableNoSpaces & "." & EntityNameNoSpaces & "ID = " & EntityNameNoSpaces & "." & EntityNameNoSpaces & "ID "
                ' In the joined case, the single-record string goes to SQLWhereStringfromUI even
                ' when it is empty, and GetWhereStringFromUI is not used.
                Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                ' The not-null test removes the entity rows that the right outer join brought in
                ' without a linked contact, leaving only linked contact and entity pairs.
                If Me.SQLCurrentWhere = String.Empty Then
                    Me.SQLCurrentWhere = "WHERE CONTACT.CONTACTID is not null"
                Else
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND CONTACT.CONTACTID is not null"
                End If
            End If
            Try
                Dim ds As DataSet
                ' An empty StartUpConnectString sends the query through HostFramework; otherwise
                ' it runs against that connection string.
                If Me.StartUpConnectString = String.Empty Then
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                Else
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.StartUpConnectString, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                End If

                ' Duplicates are found by the column "<EntityName> <EntityName>ID", for example
                ' "Project ProjectID". The first row for each key stays. Each later row is merged
                ' into it and removed, so a project linked to contacts "Ann" and "Bob" becomes one
                ' row whose contact text columns read "Ann, Bob".
                If Me.SQLSelectDistinct Then
                    Dim Key As String = Me.EntityName & " " & Me.EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim Deplicates As New ArrayList
                    For Each r As DataRow In ds.Tables(0).Rows
                        Dim KeyValue As String = r(Key).ToString
                        If ht.ContainsKey(KeyValue) Then
                            Dim drs As DataRow() = Nothing
                            ' Looks up the first row kept for this key so the duplicate can be
                            ' merged into it. The key text is converted back to a Guid so it can
                            ' be compared with the column's values.
                            drs = ds.Tables(0).Select("(  [" & Me.EntityName & " " & Me.EntityName & "ID] = CONVERT('" & KeyValue.ToString & "',System.Guid) )")
                            If drs.Length > 0 Then
                                Me.MergeRows("CONTACT", drs(0), r)
                            End If
                            ' Duplicates are only collected here and removed after the loop,
                            ' because removing rows from the collection being enumerated would
                            ' break the For Each.
                            Deplicates.Add(r)
                        Else
                            ht.Add(KeyValue, KeyValue)
                        End If
                    Next
                    For Each dr As DataRow In Deplicates
                        ds.Tables(0).Rows.Remove(dr)
                    Next
                End If
                If Me.SQLSelectDistinct Then
                    Try
                        ' Column 0 becomes the primary key. A failure here, such as repeated or
                        ' null values in that column, is swallowed, so the data set is still
                        ' returned without a key. In the other builders, the same failure is
                        ' logged and they return an empty DataSet.
                        ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
                    Catch ex As System.Exception
                        Dim message As String = ""
                    End Try
                End If
                Return ds
            Catch ex As System.Exception
                ' The inner handler covers the query and its post-processing. The outer one covers
                ' building the fragments. Both log the fragments as they stand at the time of the
                ' error.
                LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
            End Try
        Catch ex As System.Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
        End Try
        ' Reached only after a logged failure. Callers receive an empty DataSet with no tables
        ' rather than Nothing.
        Return New DataSet
    End Function
    ''' <summary>
    ''' Company version of the contact builder: the same steps, using COMPANY, COMPANYID, a
    ''' "COMPANY_" link table prefix and company name as the default sort and tiebreaker.
    ''' </summary>
    Private Function GetCustomDataSetCompanies(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Me.SQLCurrentOrder = GetSortStringFromGridEx()
            If Me.SQLCurrentOrder = String.Empty Then
                Me.SQLCurrentOrder = "ORDER BY COMPANY.COMPANY ASC"
            Else
                If Not Me.SQLCurrentOrder.ToUpper.Contains("COMPANY.COMPANY") And Not Me.SQLCurrentOrder.ToUpper.Contains("COMPANY COMPANY") Then
                    Me.SQLCurrentOrder = Me.SQLCurrentOrder & ", " & "COMPANY.COMPANY ASC"
                End If
            End If
            Me.SQLCurrentSelect = GetSelectStringfromGridEx(Me.HostTableName, "COMPANY")
            Dim EntityNameNoSpaces As String = Me.EntityName.Replace(" ", "")
            Dim EntityNameLinkTableNoSpaces As String
            ' Only a company host queries COMPANY alone and uses the UI filter. Every other host
            ' goes through the link table join below.
            If Me.HostTableName = ACTData.ACTTableName.COMPANY Then
                Me.SQLCurrentFrom = "FROM  COMPANY "
                If WhereStringForOneRecord <> String.Empty Then
                    Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                Else
                    Me.SQLCurrentWhere = Me.GetWhereStringFromUI(Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY)
                End If
            Else
                EntityNameLinkTableNoSpaces = "COMPANY_" & Me.EntityName.Replace(" ", "")
                If EntityNameLinkTableNoSpaces.Length > 27 Then
                    EntityNameLinkTableNoSpaces = EntityNameLinkTableNoSpaces.Substring(0, 27)
                End If
                ' As with contacts, the right outer join returns every entity row, and the
                ' not-null test that follows keeps only those linked to a company.
                Me.SQLCurrentFrom = "FROM  COMPANY INNER JOIN " & EntityNameLinkTableNoSpaces & " ON " & EntityNameLinkTableNoSpaces & ".COMPANYID = COMPANY.COMPANYID  RIGHT OUTER JOIN " & EntityNameNoSpaces & " ON " & EntityNameLinkTableNoSpaces & "." & EntityNameNoSpaces & "ID = " & EntityNameNoSpaces & "." & EntityNameNoSpaces & "ID "
                Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                If Me.SQLCurrentWhere = String.Empty Then
                    Me.SQLCurrentWhere = "WHERE COMPANY.COMPANYID is not null"
                Else
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND COMPANY.COMPANYID is not null"
                End If
            End If
            Try
                Dim ds As DataSet
                If Me.StartUpConnectString = String.Empty Then
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                Else
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.StartUpConnectString, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                End If

                If Me.SQLSelectDistinct Then
                    Dim Key As String = Me.EntityName & " " & Me.EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim Deplicates As New ArrayList
                    For Each r As DataRow In ds.Tables(0).Rows
                        Dim KeyValue As String = r(Key).ToString
                        If ht.ContainsKey(KeyValue) Then
                            Dim drs As DataRow() = Nothing
                            drs = ds.Tables(0).Select("(  [" & Me.EntityName & " " & Me.EntityName & "ID] = CONVERT('" & KeyValue.ToString & "',System.Guid) )")
                            If drs.Length > 0 Then
                                Me.MergeRows("COMPANY", drs(0), r)
                            End If
                            Deplicates.Add(r)
                        Else
                            ht.Add(KeyValue, KeyValue)
                        End If
                    Next
                    For Each dr As DataRow In Deplicates
                        ds.Tables(0).Rows.Remove(dr)
                    Next
                End If
                If Me.SQLSelectDistinct Then
                    ' Unlike the contact builder, a failure to set the key here goes to the catch
                    ' below, so the call logs the error and returns an empty DataSet.
                    ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
                End If
                Return ds
            Catch ex As System.Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
            End Try

        Catch ex As System.Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function
    ''' <summary>
    ''' Folds dr2 into dr1, but only for columns whose name starts with TableName and a space, and
    ''' never for Guid or DateTime columns, so the IDs and dates of dr1 stay as they are. A null in
    ''' dr2 changes nothing. An empty dr1 takes dr2's value. A non-empty string in dr1 gets ", "
    ''' plus dr2's text unless it already contains that text. Non-string values already in dr1 are
    ''' kept. It returns Nothing, and an error stops the merge partway, leaving the columns already
    ''' updated as they are.
    ''' </summary>
    Private Function MergeRows(ByVal TableName As String, ByVal dr1 As System.Data.DataRow, ByVal dr2 As System.Data.DataRow)
        Try
            Dim newvalue As String
            For Each dc As DataColumn In dr1.Table.Columns
                newvalue = ""
                If dc.ColumnName.StartsWith(TableName & " ") AndAlso dc.DataType IsNot System.Type.GetType("System.Guid") And dc.DataType IsNot System.Type.GetType("System.DateTime") Then
                    If dr2(dc.ColumnName) IsNot DBNull.Value Then
                        ' DBNull converts to an empty string, so a null in dr1 is also treated as
                        ' empty and replaced.
                        If dr1(dc.ColumnName).ToString = String.Empty Then
                            ' Strings are copied as text. Other types are copied as their original
                            ' value so the column keeps its type.
                            If TypeOf dr1(dc.ColumnName) Is String Then
                                dr1(dc.ColumnName) = dr2(dc.ColumnName).ToString
                            Else
                                dr1(dc.ColumnName) = dr2(dc.ColumnName)
                            End If
                        Else
                            If TypeOf dr1(dc.ColumnName) Is String Then
                                ' The containment test is on substrings. Example: "Sales" plus
                                ' "Support" gives "Sales, Support", and merging "Sales" again adds
                                ' nothing. It also means "Ann" is not added to a cell that already
                                ' holds "Anne".
                                If Not dr1(dc.ColumnName).ToString.Contains(dr2(dc.ColumnName)) Then
                                    dr1(dc.ColumnName) = dr1(dc.ColumnName).ToString & ", " & dr2(dc.ColumnName).ToString
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As System.Exception
            LogError.Write(ex, "MergeRows: " & TableName)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Group version of the builder. GROUP is a reserved SQL word, so the table is always written
    ''' in brackets, and the fragments use group name as the default sort and tiebreaker.
    ''' </summary>
    Private Function GetCustomDataSetGroups(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Me.SQLCurrentOrder = GetSortStringFromGridEx()
            If Me.SQLCurrentOrder = String.Empty Then
                Me.SQLCurrentOrder = "ORDER BY [GROUP].GROUP_NAME ASC"
            Else
                ' The check looks for the bracketed table.column form and for the alias form
                ' "GROUP GROUP_NAME". A sort written as GROUP.GROUP_NAME without brackets would
                ' not match, and the tiebreaker would be added.
                If Not Me.SQLCurrentOrder.ToUpper.Contains("[GROUP].GROUP_NAME") And Not Me.SQLCurrentOrder.ToUpper.Contains("GROUP GROUP_NAME") Then
                    Me.SQLCurrentOrder = Me.SQLCurrentOrder & ", " & "[GROUP].GROUP_NAME ASC"
                End If
            End If
            Me.SQLCurrentSelect = GetSelectStringfromGridEx(Me.HostTableName, "GROUP")
            Dim EntityNameNoSpaces As String = Me.EntityName.Replace(" ", "")
            Dim EntityNameLinkTableNoSpaces As String
            If Me.HostTableName = ACTData.ACTTableName.GROUP Then
                Me.SQLCurrentFrom = "FROM  [GROUP] "
                If WhereStringForOneRecord <> String.Empty Then
                    Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                Else
                    Me.SQLCurrentWhere = Me.GetWhereStringFromUI(Gallanex.Common.Classes.ACTData.ACTTableName.GROUP)
                End If
            Else
                EntityNameLinkTableNoSpaces = "GROUP_" & Me.EntityName.Replace(" ", "")
                If EntityNameLinkTableNoSpaces.Length > 27 Then
                    EntityNameLinkTableNoSpaces = EntityNameLinkTableNoSpaces.Substring(0, 27)
                End If
                ' Every identifier is bracketed here, both the link table and the entity table,
                ' unlike the contact and company joins.
                Me.SQLCurrentFrom = "FROM  [GROUP] INNER JOIN [" & EntityNameLinkTableNoSpaces & "] ON [" & EntityNameLinkTableNoSpaces & "].[GROUPID] = [GROUP].[GROUPID]  RIGHT OUTER JOIN [" & EntityNameNoSpaces & "] ON [" & EntityNameLinkTableNoSpaces & "].[" & EntityNameNoSpaces & "ID] = [" & EntityNameNoSpaces & "].[" & EntityNameNoSpaces & "ID] "
                Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                If Me.SQLCurrentWhere = String.Empty Then
                    Me.SQLCurrentWhere = "WHERE [GROUP].[GROUPID] is not null"
                Else
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND [GROUP].[GROUPID] is not null"
                End If
            End If
            Try
                Dim ds As DataSet
                If Me.StartUpConnectString = String.Empty Then
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                Else
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.StartUpConnectString, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                End If

                If Me.SQLSelectDistinct Then
                    Dim Key As String = Me.EntityName & " " & Me.EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim Deplicates As New ArrayList
                    For Each r As DataRow In ds.Tables(0).Rows
                        Dim KeyValue As String = r(Key).ToString
                        If ht.ContainsKey(KeyValue) Then
                            Dim drs As DataRow() = Nothing

                            drs = ds.Tables(0).Select("(  [" & Me.EntityName & " " & Me.EntityName & "ID] = CONVERT('" & KeyValue.ToString & "',System.Guid) )")
                            If drs.Length > 0 Then
                                Me.MergeRows("GROUP", drs(0), r)
                            End If
                            Deplicates.Add(r)
                        Else
                            ht.Add(KeyValue, KeyValue)
                        End If
                    Next
                    For Each dr As DataRow In Deplicates
                        ds.Tables(0).Rows.Remove(dr)
                    Next
                End If
                If Me.SQLSelectDistinct Then
                    ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
                End If
                Return ds
            Catch ex As System.Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
            End Try

        Catch ex As System.Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function
    ''' <summary>
    ''' Opportunity version of the builder. It has three paths: an opportunity host, a contact host
    ''' using the CONTACT_OPPORTUNITY link table, and any other host joined through an
    ''' "OPPORTUNITY_" link table. After querying, it can fill a product column from the framework.
    ''' </summary>
    Private Function GetCustomDataSetOpportunities(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Me.SQLCurrentOrder = GetSortStringFromGridEx()
            If Me.SQLCurrentOrder = String.Empty Then
                Me.SQLCurrentOrder = "ORDER BY OPPORTUNITY.OPPORTUNITY_NAME ASC"
            Else
                If Not Me.SQLCurrentOrder.ToUpper.Contains("OPPORTUNITY.OPPORTUNITY_NAME") And Not Me.SQLCurrentOrder.ToUpper.Contains("OPPORTUNITY OPPORTUNITY_NAME") Then
                    Me.SQLCurrentOrder = Me.SQLCurrentOrder & ", " & "OPPORTUNITY.OPPORTUNITY_NAME ASC"
                End If
            End If
            Me.SQLCurrentSelect = GetSelectStringfromGridEx(Me.HostTableName, "OPPORTUNITY")
            Dim EntityNameNoSpaces As String = Me.EntityName.Replace(" ", "")
            Dim EntityNameLinkTableNoSpaces As String
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.OPPORTUNITY
                    Me.SQLCurrentFrom = "FROM  OPPORTUNITY "
                    If WhereStringForOneRecord <> String.Empty Then
                        Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                    Else
                        Me.SQLCurrentWhere = Me.GetWhereStringFromUI(Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY)
                    End If
                ' For a contact host, the grid's select list is replaced. The contact ID from the
                ' link table, aliased "Contact CONTACTID", is followed by the grid's opportunity
                ' columns. The join is written as a comma join with its condition in WHERE. No UI
                ' filter is added, and WhereStringForOneRecord is ignored.
                Case ACTData.ACTTableName.CONTACT
                    Dim OpportunitySelect As String = Me.GetSelectStringfromGridEx("OPPORTUNITY")
                    ' The separating comma is added only when the grid has opportunity columns, so
                    ' an empty list does not leave a trailing comma.
                    Me.SQLCurrentSelect = "SELECT        CONTACT_OPPORTUNITY.CONTACTID as [Contact CONTACTID] " + IIf(OpportunitySelect = String.Empty, "", ", " & OpportunitySelect)
                    Me.SQLCurrentFrom = "FROM            OPPORTUNITY, CONTACT_OPPORTUNITY "
                    Me.SQLCurrentWhere = "WHERE        CONTACT_OPPORTUNITY.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID "
                Case Else
                    ' Rebuilds the same select list set before the Select Case. For hosts other
                    ' than the two above, the link table join and the not-null filter follow the
                    ' contact builder's pattern.
                    Me.SQLCurrentSelect = Me.GetSelectStringfromGridEx(Me.HostTableName, "OPPORTUNITY")
                    EntityNameLinkTableNoSpaces = "OPPORTUNITY_" & Me.EntityName.Replace(" ", "")
                    If EntityNameLinkTableNoSpaces.Length > 27 Then
                        EntityNameLinkTableNoSpaces = EntityNameLinkTableNoSpaces.Substring(0, 27)
                    End If
                    If Me.HostTableName = ACTData.ACTTableName.OPPORTUNITY Then
                        Me.SQLCurrentFrom = "FROM  OPPORTUNITY "
                    Else
                        Me.SQLCurrentFrom = "FROM  OPPORTUNITY INNER JOIN " & EntityNameLinkTableNoSpaces & " ON " & EntityNameLinkTableNoSpaces & ".OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID  RIGHT OUTER JOIN " & EntityNameNoSpaces & " ON " & EntityNameLinkTableNoSpaces & "." & EntityNameNoSpaces & "ID = " & EntityNameNoSpaces & "." & EntityNameNoSpaces & "ID "
                    End If
                    Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
                    If Me.SQLCurrentWhere = String.Empty Then
                        Me.SQLCurrentWhere = "WHERE OPPORTUNITY.OPPORTUNITYID is not null"
                    Else
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND OPPORTUNITY.OPPORTUNITYID is not null"
                    End If
            End Select
            Try
                Dim ds As DataSet
                If Me.StartUpConnectString = String.Empty Then
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                Else
                    ds = Gallanex.Common.Data.SQL.getSQLDataSet(Me.StartUpConnectString, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                End If

                If Me.SQLSelectDistinct Then
                    Dim Key As String = Me.EntityName & " " & Me.EntityName & "ID"
                    Dim ht As New Dictionary(Of String, String)
                    Dim Deplicates As New ArrayList
                    For Each r As DataRow In ds.Tables(0).Rows
                        Dim KeyValue As String = r(Key).ToString
                        If ht.ContainsKey(KeyValue) Then
                            Dim drs As DataRow() = Nothing

                            drs = ds.Tables(0).Select("(  [" & Me.EntityName & " " & Me.EntityName & "ID] = CONVERT('" & KeyValue.ToString & "',System.Guid) )")
                            If drs.Length > 0 Then
                                Me.MergeRows("OPPORTUNITY", drs(0), r)
                            End If
                            Deplicates.Add(r)
                        Else
                            ht.Add(KeyValue, KeyValue)
                        End If
                    Next
                    For Each dr As DataRow In Deplicates
                        ds.Tables(0).Rows.Remove(dr)
                    Next
                End If
                If Me.SQLSelectDistinct Then
                    ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
                End If
                ' When the grid shows an "OPPORTUNITY PRODUCT" column, each row's cell is filled
                ' with the opportunity's product names joined by ", ". These names come from the
                ' framework, not from the query.
                If Me.usrGridExGeneric.GridEX.RootTable.Columns.Contains("OPPORTUNITY PRODUCT") AndAlso Me.usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY PRODUCT").Visible = True Then
                    ' A one-element sort array. If no product name descriptor is found, its single
                    ' entry stays Nothing.
                    Dim sortCriterias(0) As SortCriteria
                    Dim descriptor As MutableEntityFieldDescriptor = Nothing
                    For Each fieldDescriptor As MutableEntityFieldDescriptor In Me.HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
                        If fieldDescriptor.Name = "TBL_PRODUCTSERVICE.NAME" Then
                            descriptor = fieldDescriptor
                            Exit For
                        End If
                    Next
                    If Not descriptor Is Nothing Then
                        Dim criteria As New SortCriteria(descriptor, System.ComponentModel.ListSortDirection.Ascending)
                        sortCriterias(0) = criteria
                    End If

                    For Each dr As DataRow In ds.Tables(0).Rows
                        Dim opp As Act.Framework.Opportunities.Opportunity
                        Dim op As Act.Framework.Opportunities.OpportunityProduct
                        ' Each row causes one framework lookup by the value in "OPPORTUNITY
                        ' OPPORTUNITYID", so refresh time grows with the number of rows returned.
                        opp = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, dr("OPPORTUNITY OPPORTUNITYID").ToString)
                        ' When GetProducts returns Nothing, the cell keeps whatever the query put
                        ' there.
                        If Not opp.GetProducts(sortCriterias) Is Nothing Then
                            Dim s As String = String.Empty
                            For Each op In opp.GetProducts(sortCriterias)
                                ' The first name is taken as is, and later ones follow ", ".
                                ' Example: products sorted ascending as "Gadget" then "Widget"
                                ' give "Gadget, Widget".
                                s = IIf(s = String.Empty, "", s & ", ") + op.Name
                            Next
                            dr("OPPORTUNITY PRODUCT") = s
                        End If
                    Next
                End If

                ' The product column is filled after duplicates are merged and removed, so each
                ' remaining opportunity row is looked up once.
                Return ds

            Catch ex As System.Exception
                LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
            End Try

        Catch ex As System.Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
        End Try
        ' Reached only after a logged failure in either stage, giving callers an empty DataSet.
        Return New DataSet
    End Function

#End Region
End Class
