' Builds the DataSets behind a generic grid view: one for contact-to-contact relationships, and
' one for custom entity tables that also drives the grid's virtual and bound modes.
' GetRelationShipDataSet assembles its SQL from the filter panels and the grid's select and sort
' strings, runs it, and can drop rows with a repeated entity ID. GetCustomTableDataSet works in
' one of two ways. In virtual mode it switches the grid to on-demand column fetching and fills
' VirtualEntityList with positions 1 to N for the current host list. Otherwise it merges
' per-entity DataSets into one result, chosen by column visibility, tab mode and the current sort.
' Both methods write the shared SQLCurrent* fields, and both log and return an empty DataSet with
' no tables on any exception.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Classes.Activities
Imports System.ComponentModel
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.Lookups
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Framework.DataSpecification
Imports Act.Framework.Filtering


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Relationships"

    ''' <summary>
    ''' Returns the contact relationship rows filtered by the panels. On success the result always
    ''' has at least one table. On failure the result is an empty DataSet with no tables.
    ''' </summary>
    Private Function GetRelationShipDataSet() As DataSet
        Try
            Dim ActiveDataSet As New DataSet()

            ' An empty filter becomes "WHERE " and a non-empty one gets " AND ", so the join
            ' condition appended below always yields one valid clause. For example, "" becomes
            ' "WHERE  (CONTACT_CONTACT.CONTACTID2 = ...", while "WHERE x=1" becomes "WHERE x=1 AND
            ' (...".
            Dim stSQLwhere As String = GetWhereStringfromFilterPanels()

            If stSQLwhere = String.Empty Then
                stSQLwhere = "WHERE "
            Else
                stSQLwhere &= " AND "
            End If

            ' These four values are kept in shared fields, not locals, so the catch block can log
            ' the exact statement that failed.
            SQLCurrentOrder = GetSortStringFromGridEx()
            SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, String.Empty)
            SQLCurrentFrom = GetFromStringFromACT(HostTableName)

            ' Joins the link table to two aliases of the contact table: CONTACTID1 to CONTACT_1
            ' and CONTACTID2 to CONTACT_2.
            SQLCurrentWhere = stSQLwhere & _
            "  (CONTACT_CONTACT.CONTACTID2 = CONTACT_2.CONTACTID) AND (CONTACT_CONTACT.CONTACTID1 = CONTACT_1.CONTACTID) "

            ' With no startup connection string, the query goes through the host framework's
            ' connection. Otherwise it uses the given string with the same SQL parts.
            If StartUpConnectString = String.Empty Then
                ActiveDataSet = Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, _
                                                       SQLCurrentWhere, SQLCurrentOrder)
            Else
                ActiveDataSet = Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, _
                                                       SQLCurrentWhere, SQLCurrentOrder)
            End If
            ' Guarantees Tables(0) exists, so the de-duplication loop below and callers can index
            ' it without a bounds check.
            If ActiveDataSet.Tables.Count = 0 Then
                ActiveDataSet.Tables.Add(New DataTable("EntityItems"))
            End If

            ' The key column is named "<EntityName> <EntityName>ID". For example, EntityName
            ' "Ticket" gives the column "Ticket TicketID".
            If SQLSelectDistinct Then
                'the issue is becasue of the join with contact company duplicate value wil added
                'so en ordet to prevent that add fuction to remove the duplicate
                Dim FieldEntityName As String = EntityName & " " & EntityName & "ID"
                ' The dictionary records IDs already seen, so the first row with each ID is kept
                ' and every later row with that ID is marked for removal. IDs are compared as
                ' strings.
                Dim dic As New Dictionary(Of String, String)
                Dim remove As New ArrayList()
                For Each drItem As DataRow In ActiveDataSet.Tables(0).Rows
                    Dim id As String = drItem(FieldEntityName).ToString
                    If dic.ContainsKey(id) Then
                        remove.Add(drItem)
                    Else
                        dic.Add(id, id)
                    End If
                Next
                ' Rows are removed in a second pass because removing them from Rows inside the For
                ' Each over that same collection would throw an InvalidOperationException.
                For Each drItem As DataRow In remove
                    ActiveDataSet.Tables(0).Rows.Remove(drItem)
                Next
            End If


            Return ActiveDataSet

        Catch ex As Exception
            ' Logs the mode and whatever SQL parts were set before the failure, then falls through
            ' to return an empty DataSet.
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        Return New DataSet()

    End Function
#End Region
#Region "virtual mode changes"
    ''' <summary>
    ''' Returns the data for a custom or host entity table and configures the grid for it. On
    ''' success the result always has at least one table. On failure it is an empty DataSet with no
    ''' tables.
    ''' </summary>
    Private Function GetCustomTableDataSet() As DataSet
        Try
            Dim returnSet As New DataSet
            ' In virtual mode the grid is bound but every column fetches its values on demand, and
            ' the existing data member and sort keys are cleared. The returned DataSet stays
            ' empty, except for event-log tables.
            If VirtualMode Then

                Me.usrGridExGeneric.GridEX.ContinuousScroll = False
                Me.usrGridExGeneric.GridEX.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
                Me.usrGridExGeneric.GridEX.ContinuousScroll = False
                Me.usrGridExGeneric.GridEX.AutomaticSort = False
                Me.usrGridExGeneric.GridEX.RootTable.DataMember = Nothing
                Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
                For Each cl As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    cl.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnboundFetch
                Next
                ' VirtualEntityList holds 1-based positions into the host's current list, not
                ' entity IDs. A list of 3 contacts, for example, gives {1, 2, 3}.
                VirtualEntityList = New List(Of Integer)
                Select Case HostTableName
                    ' Event-log rows are loaded directly with no parent filter, and
                    ' VirtualEntityList is left empty.
                    Case ACTData.ACTTableName.CS_EVENTLOG
                        returnSet.Merge(GetCustomDataSetActivities(""))
                    Case ACTData.ACTTableName.CONTACT
                        For cont As Integer = 1 To HostApplication.ApplicationState.CurrentContactList.Count
                            VirtualEntityList.Add(cont)
                        Next
                    Case ACTData.ACTTableName.COMPANY
                        For i As Integer = 1 To HostApplication.ApplicationState.CurrentCompanyList.Count
                            VirtualEntityList.Add(i)
                        Next
                    Case ACTData.ACTTableName.GROUPS
                        For g As Integer = 1 To HostApplication.ApplicationState.CurrentGroupList.Count
                            VirtualEntityList.Add(g)
                        Next
                    Case ACTData.ACTTableName.OPPORTUNITY
                        ' In tab mode only the contact tab is handled, sized by the current
                        ' contact's opportunities. Any other tab mode leaves VirtualEntityList
                        ' empty.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.TabMode Then
                            Select Case EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.CONTACT
                                    For i As Integer = 1 To HostApplication.ApplicationState.CurrentContact.GetOpportunities(Nothing, Nothing).Count
                                        VirtualEntityList.Add(i)
                                    Next

                            End Select
                        Else

                            ' When an opportunity list exists but is empty, it is sorted ascending
                            ' by opportunity name and then all opportunities are looked up through
                            ' the UI lookup manager.
                            If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing AndAlso HostApplication.ApplicationState.CurrentOpportunities.Count = 0 Then
                                Dim oppSortPropertyDescriptor2 As PropertyDescriptor = _
                                           Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity name")
                                Dim oppSortDictionary2 As New SortCriteria(oppSortPropertyDescriptor2, ListSortDirection.Ascending)
                                Dim oppSortArray2(0) As SortCriteria
                                oppSortArray2(0) = oppSortDictionary2
                                HostApplication.ApplicationState.CurrentOpportunities.Sort(oppSortArray2)
                                HostApplication.UILookupManager.LookupAllOpportunities()
                            End If

                            ' With no current opportunity list at all, the full opportunity list
                            ' is loaded, so the count loop below always has a list to read.
                            If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                                HostApplication.ApplicationState.CurrentOpportunities = _
                                    HostFramework.Opportunities.GetOpportunities(Nothing)
                            End If
                            ' because date is grouped, make the grid sort by date so we don't have to scan each date for every group
                            If False AndAlso GridEX_DateRange.Row <> 0 Then
                                Dim columnDate As Act.Framework.Lookups.CriteriaColumn
                                Dim dateCriteria() As Act.Framework.Lookups.Criteria
                                Dim opportunities As Act.Framework.Lookups.OpportunityLookup
                                columnDate = HostFramework.Lookups.GetCriteriaColumn(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "ESTIMATED_CLOSE_DATE"))
                                ReDim dateCriteria(1)
                                dateCriteria(0) = New Criteria(LogicalOperator.And, 1, 0, columnDate, OperatorEnum.IsGreaterThanOrEqualTo, GetDateFromUI(1).ToString)
                                dateCriteria(1) = New Criteria(LogicalOperator.End, 0, 1, columnDate, OperatorEnum.IsLessThan, GetDateFromUI(2).ToString)
                                If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.UI.UILookupManager.SimpleOpportunityQuery Then
                                    Select Case CType(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.UI.UILookupManager.SimpleOpportunityQuery).QueryType
                                        Case Act.UI.UILookupManager.SimpleOpportunityQuery.OpportunityQueryType.NewQuery
                                            opportunities = HostFramework.Lookups.LookupOpportunitiesReplace(dateCriteria)
                                        Case Else
                                            opportunities = HostFramework.Lookups.LookupOpportunitiesReplace(dateCriteria)
                                    End Select
                                ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.Framework.Lookups.OpportunityLookup Then
                                    opportunities = HostFramework.Lookups.LookupOpportunitiesNarrow(dateCriteria, CType(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.Framework.Lookups.OpportunityLookup))
                                End If
                                Dim opportunityList As Act.Framework.Opportunities.OpportunityList = opportunities.GetOpportunities(HostApplication.ApplicationState.CurrentOpportunities.SortCriteria)
                                RemoveHostAppplicationHandlers()
                                HostApplication.ApplicationState.SetCurrentOpportunityList(opportunityList, opportunities)
                                AddHostAppplicationHandlers()

                            End If

                            For i As Integer = 1 To HostApplication.ApplicationState.CurrentOpportunities.Count
                                VirtualEntityList.Add(i)
                            Next
                        End If

                    ' Notes and history use this control's own cached arrays, not the application
                    ' state lists.
                    Case ACTData.ACTTableName.Notes

                        For i As Integer = 1 To CurrentNoteListArray.Count
                            VirtualEntityList.Add(i)
                        Next
                    Case ACTData.ACTTableName.History

                        For i As Integer = 1 To CurrentHistoryListArray.Count
                            VirtualEntityList.Add(i)
                        Next
                    Case Else


                        ' Any other table is sized from EntityList. When EntityList is Nothing,
                        ' VirtualEntityList stays empty.
                        If Not IsNothing(EntityList) Then
                            For i As Integer = 1 To EntityList.Count
                                VirtualEntityList.Add(i)
                            Next
                        End If

                End Select

            Else
                '
                ' VirtualMode = false
                ' 
                If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count > 0 Then
                    Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True
                End If
                Me.usrGridExGeneric.GridEX.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
                Me.usrGridExGeneric.GridEX.ContinuousScroll = True
                Me.usrGridExGeneric.GridEX.AutomaticSort = True
                Dim firstLoad As Boolean = True
                Dim IsNoParent As Boolean = False
                ' Each flag says whether a column for that related entity is shown in the grid. It
                ' decides which per-entity DataSets are merged below.
                Dim ContactFieldVisible As Boolean = isACTTableFieldVisible("CONTACT")
                Dim CompanyFieldVisible As Boolean = isACTTableFieldVisible("COMPANY")
                Dim GroupFieldVisible As Boolean = isACTTableFieldVisible("GROUP")
                Dim OpportunityFieldVisible As Boolean = isACTTableFieldVisible("OPPORTUNITY")
                Dim ActivityFieldVisible As Boolean = False
                ' The activity column is checked only for the four main host tables. For every
                ' other table it stays off unless the event-log case turns it on.
                If (HostTableName = ACTData.ACTTableName.COMPANY) Or (HostTableName = ACTData.ACTTableName.CONTACT) Or (HostTableName = ACTData.ACTTableName.GROUPS) _
                     Or (HostTableName = ACTData.ACTTableName.OPPORTUNITY) Then
                    ActivityFieldVisible = isACTTableFieldVisible("ACTIVITY")
                End If

                Dim PaarentEntityFieldvisible As String = String.Empty
                ' For custom entities, IsNoParent is set True when ParentTableFieldVisible returns
                ' a non-empty string. That string is later passed to GetCustomDataSetParent.
                If HostTableName = ACTData.ACTTableName.CUSTOMENTITY Then
                    'parent entity
                    PaarentEntityFieldvisible = Me.ParentTableFieldVisible(EntityName)
                    If PaarentEntityFieldvisible = String.Empty Then
                        IsNoParent = False
                    Else
                        IsNoParent = True
                    End If
                End If
                ' Adding "EntityItems" first makes it Tables(0), which the ID-collecting loop
                ' below reads after the merges.
                returnSet.Tables.Add("EntityItems")

                ' Keeps the original visibility flags, because the tab-mode and sort branches
                ' clear the working flags. The parent merge further down needs the values from
                ' before those branches ran.
                Dim ContactFieldVisibleSecond As Boolean = ContactFieldVisible
                Dim CompanyFieldVisibleSecond As Boolean = CompanyFieldVisible
                Dim GroupFieldVisibleSecond As Boolean = GroupFieldVisible
                Dim OpportunityFieldVisibleSecond As Boolean = OpportunityFieldVisible

                SQLCurrentOrder = String.Empty
                SQLCurrentSelect = String.Empty
                SQLCurrentFrom = String.Empty
                SQLCurrentWhere = String.Empty
                Dim parentStringID As String = String.Empty
                Dim parentWhereString As String = String.Empty

                ' Tab mode merges the related entity's rows for the current parent record, then
                ' turns their IDs into the filter that the later per-entity merges use.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.TabMode Then
                    firstLoad = False

                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.CONTACT
                            parentStringID = HostApplication.ApplicationState.CurrentContact.ID.ToString
                            ' The table alias is "<TABMODE>_<EntityName without spaces>", cut to
                            ' 27 characters when longer. "CONTACT_ServiceContractLine" is exactly
                            ' 27 characters and is kept whole, while one more character would be
                            ' cut off. The ID is compared as a CHAR(36) string.
                            If (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                parentWhereString = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            Else
                                parentWhereString = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            End If
                            If Me.HostTableName = ACTData.ACTTableName.CS_EVENTLOG Then
                                returnSet.Merge(GetCustomDataSetActivities(parentWhereString))
                            Else

                                returnSet.Merge(GetCustomDataSetContacts(parentWhereString))
                            End If

                        Case GallanexEnumorators.EntityTabMode.COMPANY
                            parentStringID = HostApplication.ApplicationState.CurrentCompany.ID.ToString
                            ' Same alias and filter construction as the contact tab, using the
                            ' current company's ID.
                            If (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                parentWhereString = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            Else
                                parentWhereString = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            End If
                            If Me.HostTableName = ACTData.ACTTableName.CS_EVENTLOG Then
                                returnSet.Merge(GetCustomDataSetActivities(parentWhereString))
                            Else
                                returnSet.Merge(GetCustomDataSetCompanies(parentWhereString))
                            End If

                        Case GallanexEnumorators.EntityTabMode.GROUP
                            parentStringID = HostApplication.ApplicationState.CurrentGroup.ID.ToString
                            ' Same alias and filter construction, using the current group's ID.
                            If (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                parentWhereString = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            Else
                                parentWhereString = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            End If
                            If Me.HostTableName = ACTData.ACTTableName.CS_EVENTLOG Then
                                returnSet.Merge(GetCustomDataSetActivities(parentWhereString))
                            Else
                                returnSet.Merge(GetCustomDataSetGroups(parentWhereString))
                            End If
                        Case GallanexEnumorators.EntityTabMode.OPPORTUNITY
                            parentStringID = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString
                            ' Same alias and filter construction, using the current opportunity's
                            ' ID.
                            If (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                parentWhereString = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            Else
                                parentWhereString = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & parentStringID & "')"
                            End If
                            If Me.HostTableName = ACTData.ACTTableName.CS_EVENTLOG Then
                                returnSet.Merge(GetCustomDataSetActivities(parentWhereString))
                            Else
                                returnSet.Merge(GetCustomDataSetOpportunities(parentWhereString))
                            End If
                    End Select ' each entity is related to only one top level entitytab mode
                    Dim myColumnName As String = String.Empty
                    Dim count1 As Integer = 0

                    ' Builds an OR list of the merged entity IDs and skips rows with an empty ID.
                    ' With EntityName "Ticket" and IDs a and b it yields "([Ticket].[TicketID] =
                    ' 'a') OR ([Ticket].[TicketID] = 'b')".
                    For Each DataRowItem As DataRow In returnSet.Tables(0).Rows

                        If DataRowItem(EntityName & " " & EntityName & "ID").ToString() <> String.Empty Then
                            myColumnName = myColumnName & IIf(myColumnName = String.Empty, "", " OR ") & "([" & EntityName & "].[" & EntityName & "ID] = '" & DataRowItem(EntityName & " " & EntityName & "ID").ToString() & "')"
                        End If

                        ' The counter is checked after each row is processed, so the loop stops
                        ' once 501 rows have been seen.
                        count1 = count1 + 1
                        If count1 > 500 Then
                            Exit For
                        End If
                    Next

                    If (Not myColumnName Is String.Empty) Then

                        ' The OR list replaces the parent filter, so every following merge is
                        ' limited to the entities found for this parent.
                        parentWhereString = "(" + myColumnName + ")"
                    Else
                        ' With no IDs found, the contact, company, group, opportunity and parent
                        ' merges are turned off. The activity flag is left as it was.
                        ContactFieldVisible = False
                        CompanyFieldVisible = False
                        GroupFieldVisible = False
                        OpportunityFieldVisible = False
                        IsNoParent = False
                    End If
                Else
                    'data set being called here
                    Select Case HostTableName
                        Case ACTData.ACTTableName.CONTACT
                            firstLoad = False
                        Case ACTData.ACTTableName.COMPANY
                            firstLoad = False
                        Case ACTData.ACTTableName.GROUPS
                            firstLoad = False
                        Case ACTData.ACTTableName.OPPORTUNITY
                            firstLoad = False
                        Case ACTData.ACTTableName.CS_EVENTLOG
                            ' For activity to be load what ever is the condition, in Ribbon also checked


                            ContactFieldVisible = False
                            CompanyFieldVisible = False
                            GroupFieldVisible = False
                            OpportunityFieldVisible = False
                            IsNoParent = False
                            firstLoad = False
                            ActivityFieldVisible = True
                    End Select
                    ' When the grid has a sort, only the first visible related entity, in the
                    ' order contact, company, group, opportunity, parent, is loaded unfiltered
                    ' here. Its flag is then cleared so the same data is not merged again below.
                    Dim sortQuery As String = GetSortStringFromGridEx()
                    If sortQuery <> String.Empty And (ContactFieldVisible) Then
                        returnSet.Merge(GetCustomDataSetContacts(String.Empty))
                        ContactFieldVisible = False
                    ElseIf sortQuery <> String.Empty And (CompanyFieldVisible) Then
                        returnSet.Merge(GetCustomDataSetCompanies(String.Empty))
                        CompanyFieldVisible = False
                    ElseIf sortQuery <> String.Empty And (GroupFieldVisible) Then
                        returnSet.Merge(GetCustomDataSetGroups(String.Empty))
                        GroupFieldVisible = False
                    ElseIf sortQuery <> String.Empty And (OpportunityFieldVisible) Then
                        returnSet.Merge(GetCustomDataSetOpportunities(String.Empty))
                        OpportunityFieldVisible = False
                    ElseIf sortQuery <> String.Empty And (IsNoParent) Then
                        ' The parent load receives the current working flags, so entity types
                        ' already loaded in the branches above are passed as False.
                        If ContactFieldVisible Or CompanyFieldVisible Or GroupFieldVisible Or OpportunityFieldVisible Then
                            returnSet.Merge(GetCustomDataSetParent(String.Empty, PaarentEntityFieldvisible, ContactFieldVisible, CompanyFieldVisible, GroupFieldVisible, OpportunityFieldVisible))
                        End If
                        IsNoParent = False
                    End If

                End If

                ' Each remaining visible related entity is merged with the current filter. That
                ' filter is empty outside tab mode and is the ID list or parent filter in tab
                ' mode.
                If ContactFieldVisible Then
                    returnSet.Merge(GetCustomDataSetContacts(parentWhereString))
                End If

                If CompanyFieldVisible Then
                    returnSet.Merge(GetCustomDataSetCompanies(parentWhereString))
                End If

                If GroupFieldVisible Then
                    returnSet.Merge(GetCustomDataSetGroups(parentWhereString))
                End If

                If OpportunityFieldVisible Then
                    returnSet.Merge(GetCustomDataSetOpportunities(parentWhereString))
                End If

                If ActivityFieldVisible Then
                    returnSet.Merge(GetCustomDataSetActivities(parentWhereString))
                End If

                ' The parent merge uses the saved original flags, so it still includes entity
                ' types whose working flags were cleared above.
                If (IsNoParent) Then

                    If (ContactFieldVisibleSecond Or CompanyFieldVisibleSecond Or GroupFieldVisibleSecond Or OpportunityFieldVisibleSecond) Then

                        returnSet.Merge(GetCustomDataSetParent(parentWhereString, PaarentEntityFieldvisible, ContactFieldVisibleSecond, CompanyFieldVisibleSecond, GroupFieldVisibleSecond, OpportunityFieldVisibleSecond))
                    End If

                End If
                ' Custom entity tables outside tab mode load their own rows last, with the same
                ' filter.
                If firstLoad Then
                    returnSet.Merge(GetCustomDataSet(parentWhereString))
                End If

                ' Guarantees at least one table for the grid binding when nothing was merged.
                If returnSet.Tables.Count = 0 Then
                    returnSet.Tables.Add(New DataTable("EntityItems"))
                End If
            End If
            Return returnSet

        Catch ex As Exception
            ' Logs under a fixed tag and returns an empty DataSet with no tables, unlike the
            ' success path.
            LogError.Write(ex, "RefreshDataSetCustom")
        End Try
        Return New DataSet()

    End Function

#End Region


End Class
