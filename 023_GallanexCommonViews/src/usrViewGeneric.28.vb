' Keeps a generic grid view in step with the host's current contact, company, group and
' opportunity queries, and rebuilds the index list the grid reads from. Each list refresh method
' first loads the saved sort order once, while FirstTimeNeedToSetOrder is still set. It then
' inspects the type of the current query: a simple "all" query clears filters, and a lookup has
' its criteria scanned to choose between the automatic filter row and the filter panel.
' RefreshList runs only when the host's active view matches the entity.
' UpdateEntityDataSourceVirtual rebuilds VirtualEntityList from whichever host list matches
' HostTableName.
Imports System.Drawing.Text
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.UILookupManager
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class usrViewGeneric
        Inherits UserControl

#Region "Activity Views"

#End Region

#Region "Contact Views"

        ''' <summary>
        ''' Brings the grid in line with the host's current contact query and refreshes it only
        ''' while the contact list view is active; any exception is logged and swallowed, so a
        ''' failed refresh leaves the grid as it was.
        ''' </summary>
        Public Sub RefreshContactList()
            Try
                ' Note If the table name is for Contacts = 0 then we need to update the grid's Datasource
                If HostTableName = ACTData.ACTTableName.Contacts Then
                    ' Stays Nothing unless the current query falls through to the lookup branch
                    ' below.
                    Dim ContactLookup As ContactLookup = Nothing
                    Dim FixedLookup As Boolean

                    ' Filters are cleared on every call, so each branch below starts from an
                    ' unfiltered grid.
                    RemoveAllFilters()
                    If _
                        FirstTimeNeedToSetOrder = True _
                    Then
                        ' The flag is cleared before loading, so the saved preference is applied
                        ' only once, even if loading it throws.
                        FirstTimeNeedToSetOrder = False
                        ' IsNot compares object references, not contents, so the assignment runs
                        ' whenever the loaded object is not the very instance already held.
                        If EntitySortCriteria IsNot LoadSortCriteriaFromPreference() Then
                            EntitySortCriteria = LoadSortCriteriaFromPreference()
                        End If
                    End If

                    ' Check for a simple contact query 
                    If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SimpleContactQuery Then
                        ' Check for All contacts
                        If _
                            CType(HostApplication.ApplicationState.CurrentContactQuery, SimpleContactQuery).QueryType = _
                            SimpleContactQuery.ContactQueryType.AllContacts Then
                            ' Removing all filters to show all contacts as per the SimpleContactQuery.ContactQueryType.AllContacts
                            RemoveAllFilters()
                        End If
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SelectedContactQuery Then
                    Else
                        ' Any query type not matched above is treated as a ContactLookup; if the
                        ' cast fails, the Catch logs it and RefreshList is skipped.
                        ContactLookup = CType(HostApplication.ApplicationState.CurrentContactQuery, ContactLookup)
                        ' Starts true and becomes false as soon as any criterion is joined with
                        ' OR. For example, criteria [Name AND, City OR] give False, while [Name
                        ' AND, City AND] stay True.
                        FixedLookup = True
                        For Each CriteriaItem As Lookups.Criteria In ContactLookup.GetLookupCriteria
                            If CriteriaItem.LogicalOperator = LogicalOperator.OR_ Then
                                FixedLookup = False
                            End If
                        Next

                        ' Stored whether or not a filter UI is updated below, so later filter
                        ' handling can read the lookup that produced the current list.
                        CurrentLookupCriteria = ContactLookup.GetLookupCriteria()

                        ' AND-only lookups are shown in the automatic filter row; lookups
                        ' containing OR go to the filter panel instead. Either path runs only for
                        ' tables other than the four built-in entity tables.
                        If FixedLookup = True Then
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                                Case Else
                                    FilterRowUpdateUI(FilterMode.Automatic)
                                    ConvertContactLookupToFilterRow(ContactLookup.GetLookupCriteria)
                            End Select
                        Else
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                                Case Else
                                    FilterPanelUpdate(True)
                            End Select
                        End If
                    End If

                    ' The query state above is updated even when another view is showing; only the
                    ' grid reload waits for the contact list view.
                    If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        RefreshList()
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshContactList")
            End Try
        End Sub

        ''' <summary>
        ''' Reloads the grid without re-reading the query or touching filters. Both conditions are
        ''' evaluated because And does not short-circuit.
        ''' </summary>
        Public Sub RefreshContactListSorted()
            Try
                If HostApplication.CurrentViewName = "Act.UI.IContactListView" And HostTableName = ACTData.ACTTableName.Contacts Then
                    RefreshList()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshContactList")
            End Try
        End Sub
#End Region

#Region "Company Views"

        ''' <summary>
        ''' Moves the grid's current row to the given company before reloading, when its position
        ''' can be mapped directly.
        ''' </summary>
        Public Sub RefreshCompany(ByVal Company As Company)
            Try
                If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                    ' Row positioning is skipped when the grid is empty or grouped. With grouping,
                    ' grid row numbers include group rows and no longer match positions in
                    ' CurrentCompanyList.
                    If usrGridExGeneric.GridEX.RowCount <> 0 Then
                        If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                            ' IndexOf returns -1 for a company not in the current list, which
                            ' leaves the selected row unchanged. RefreshList still runs either
                            ' way.
                            If HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company) > -1 Then

                                usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company)
                            End If
                        End If
                    End If

                    RefreshList()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshCompany")
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as the contact refresh, driven by CurrentCompanyQuery. Here filters are
        ''' cleared only for the all-companies query, not at the start of every call.
        ''' </summary>
        Public Sub RefreshCompanyList()
            Try
                If HostTableName = ACTData.ACTTableName.Companies Then
                    If FirstTimeNeedToSetOrder = True Then
                        FirstTimeNeedToSetOrder = False
                        If EntitySortCriteria IsNot LoadSortCriteriaFromPreference() Then
                            EntitySortCriteria = LoadSortCriteriaFromPreference()
                        End If
                    End If

                    If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is SimpleCompanyQuery Then
                        If _
                            CType(HostApplication.ApplicationState.CurrentCompanyQuery, SimpleCompanyQuery).QueryType = _
                            SimpleCompanyQuery.CompanyQueryType.AllCompanies Then

                            RemoveAllFilters()
                        End If

                        If _
                            CType(HostApplication.ApplicationState.CurrentCompanyQuery, SimpleCompanyQuery).QueryType = _
                            SimpleCompanyQuery.CompanyQueryType.AllRecentCompanies Then
                            ' The recent-companies query rebuilds the index list and rebinds
                            ' directly, then leaves early. This path skips the view-name check and
                            ' RefreshList.
                            RefreshVirtualEntityListV7()
                            RefreshDataBindings(True)
                            Exit Sub
                        End If
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Group Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Company Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Opportunity Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is SelectedCompanyQuery Then
                    Else
                        Dim CompanyLookup As CompanyLookup
                        Dim FixedLookup As Boolean

                        ' Any unmatched query type is cast to CompanyLookup; a failed cast is
                        ' logged by the Catch.
                        CompanyLookup = CType(HostApplication.ApplicationState.CurrentCompanyQuery, CompanyLookup)
                        FixedLookup = True
                        ' Same OR scan as for contacts: one OR criterion anywhere sends the lookup
                        ' to the filter panel instead of the filter row.
                        For Each CriteriaItem As Lookups.Criteria In CompanyLookup.GetLookupCriteria
                            If CriteriaItem.LogicalOperator = LogicalOperator.OR_ Then
                                FixedLookup = False
                            End If
                        Next

                        CurrentLookupCriteria = CompanyLookup.GetLookupCriteria()

                        If FixedLookup = True Then
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                                Case Else
                                    FilterRowUpdateUI(FilterMode.Automatic)
                                    ' The company criteria go through the same conversion routine
                                    ' used for contact lookups.
                                    ConvertContactLookupToFilterRow(CompanyLookup.GetLookupCriteria)
                            End Select
                        Else
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                                Case Else
                                    FilterPanelUpdate(True)
                            End Select
                        End If
                    End If

                    If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                        RefreshList()
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshCompanyList")
            End Try
        End Sub

#End Region

#Region "Group Views"

        ''' <summary>
        ''' Mirrors RefreshCompany for groups, using CurrentGroupList positions and the group list
        ''' view name.
        ''' </summary>
        Public Sub RefreshGroup(ByVal Group As Group)
            Try
                If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                    If usrGridExGeneric.GridEX.RowCount <> 0 Then
                        ' Grouped grids are excluded because their row numbers do not line up with
                        ' list positions.
                        If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                            If HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group) > -1 Then
                                usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group)
                            End If
                        End If
                    End If

                    RefreshList()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshGroup")
            End Try
        End Sub

        ''' <summary>
        ''' Group refresh differs from contacts and companies. There is no SelectedGroupQuery case,
        ''' no OR scan, and CurrentLookupCriteria is not updated, so any other query always goes to
        ''' the filter panel.
        ''' </summary>
        Public Sub RefreshGroupList()
            Try
                If HostTableName = ACTData.ACTTableName.Groups Then
                    If FirstTimeNeedToSetOrder = True Then
                        FirstTimeNeedToSetOrder = False
                        If EntitySortCriteria IsNot LoadSortCriteriaFromPreference() Then
                            EntitySortCriteria = LoadSortCriteriaFromPreference()
                        End If
                    End If

                    ' Check for a simple Group query 
                    If TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is SimpleGroupQuery Then
                        ' Check for All Groups
                        If _
                            CType(HostApplication.ApplicationState.CurrentGroupQuery, SimpleGroupQuery).QueryType = _
                            SimpleGroupQuery.GroupQueryType.AllGroups Then
                            ' Removing all filters to show all Groups as per the SimpleGroupQuery.GroupQueryType.AllGroups
                            RemoveAllFilters()
                        End If
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is Group Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is Company Then
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is Opportunity Then
                    Else
                        ' Inside this guard HostTableName is Groups, which matches the first case,
                        ' so the filter panel is updated only when that guard and this selection
                        ' disagree.
                        Select Case HostTableName
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                            Case Else
                                FilterPanelUpdate(True)
                                Dim lgroup As GroupLookup = CType(HostApplication.ApplicationState.CurrentGroupQuery, GroupLookup)
                        End Select
                    End If

                    If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                        RefreshList()
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshGroupList")
            End Try
        End Sub

#End Region

#Region "Opportunity Views"


        ''' <summary>
        ''' Unlike the other list refreshes, there is no HostTableName guard, so the sort and filter
        ''' steps run for whatever table the control hosts. A simple opportunity query leaves
        ''' filters untouched.
        ''' </summary>
        Public Sub RefreshOpportunityList()
            Dim OpportunityLookup As OpportunityLookup = Nothing
            Dim FixedLookup As Boolean

            Try

                If FirstTimeNeedToSetOrder = True Then
                    FirstTimeNeedToSetOrder = False
                    If EntitySortCriteria IsNot LoadSortCriteriaFromPreference() Then
                        EntitySortCriteria = LoadSortCriteriaFromPreference()
                    End If
                End If

                ' Check for a simple Opportunity query 
                If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is SimpleOpportunityQuery Then
                ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Group Then
                ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Company Then
                ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Opportunity Then
                ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is SelectedOpportunityQuery Then
                Else
                    ' Any unmatched query type is cast to OpportunityLookup; a failed cast is
                    ' logged and stops the refresh.
                    OpportunityLookup = CType(HostApplication.ApplicationState.CurrentOpportunityQuery, OpportunityLookup)
                    FixedLookup = True
                    ' A single OR criterion makes FixedLookup false, which routes the lookup to
                    ' the filter panel rather than the filter row.
                    For Each CriteriaItem As Lookups.Criteria In OpportunityLookup.GetLookupCriteria
                        If CriteriaItem.LogicalOperator = LogicalOperator.OR_ Then
                            FixedLookup = False
                        End If
                    Next

                    CurrentLookupCriteria = OpportunityLookup.GetLookupCriteria()

                    If FixedLookup = True Then
                        Select Case HostTableName
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                            Case Else
                                FilterRowUpdateUI(FilterMode.Automatic)
                                ConvertContactLookupToFilterRow(OpportunityLookup.GetLookupCriteria)
                        End Select
                    Else
                        Select Case HostTableName
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Companies, ACTData.ACTTableName.Groups
                            Case Else
                                FilterPanelUpdate(True)
                        End Select
                    End If
                End If

                ' The opportunity view name has no "List" in it, unlike the contact, company and
                ' group view names checked above.
                If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                    RefreshList()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshOpportunityList")
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Rebuilds VirtualEntityList as 1-based positions into the host list for the current
        ''' table; a count of 3 gives [1, 2, 3]. No value is assigned to the function result, so
        ''' callers get only the side effect.
        ''' </summary>
        Private Function UpdateEntityDataSourceVirtual()
            Dim NameSort As SortCriteria
            Try
                ' A fresh list is made on every call, so positions from an earlier call never pile
                ' up. If an exception is thrown partway, the list keeps only the positions added
                ' before it.
                VirtualEntityList = New List(Of Integer) ' Setting the VirtualEntityList to be a new list for the vew to be empty and avoid duplicates in it
                Select Case HostTableName
                    Case ACTData.ACTTableName.Activities  ' The actvities list has a access to GetActivities and it can be null in some views before set so checking for null
                        ' CurrentActivityList can be Nothing before a view sets it, and then the
                        ' activity index list stays empty.
                        If CurrentActivityList IsNot Nothing Then
                            For Activity As Integer = 1 To CurrentActivityList.Count
                                VirtualEntityList.Add(Activity)
                            Next
                        End If
                    Case ACTData.ACTTableName.Contacts
                        For Contact As Integer = 1 To HostApplication.ApplicationState.CurrentContactList.Count
                            VirtualEntityList.Add(Contact)
                        Next
                    Case ACTData.ACTTableName.Companies
                        For Company As Integer = 1 To HostApplication.ApplicationState.CurrentCompanyList.Count
                            VirtualEntityList.Add(Company)
                        Next
                    Case ACTData.ACTTableName.Groups
                        For Group As Integer = 1 To HostApplication.ApplicationState.CurrentGroupList.Count
                            VirtualEntityList.Add(Group)
                        Next
                    Case ACTData.ACTTableName.Opportunities
                        ' In a contact's opportunity view, positions come from the current
                        ' contact's own opportunities, and only when the Opportunities tab is
                        ' active. Other tabs leave the list empty.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.ContactOpportunityView Or EntityViewMode = GallanexEnumorators.EntityViewMode.ViewContact Then
                            Select Case EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Opportunities

                                    For Opportunity As Integer = 1 To HostApplication.ApplicationState.CurrentContact.GetOpportunities(Nothing, Nothing).Count
                                        VirtualEntityList.Add(Opportunity)
                                    Next
                            End Select
                        Else
                            ' NOTE If the list is empty then load all the opportunities first
                            If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing AndAlso HostApplication.ApplicationState.CurrentOpportunities.Count = 0 Then
                                Dim SortCriteria(0) As SortCriteria
                                If vOpportunityNameFieldDescriptor IsNot Nothing Then
                                    ' If the name field descriptor is Nothing, NameSort is never
                                    ' assigned and the sort array holds Nothing.
                                    NameSort = New SortCriteria(vOpportunityNameFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                                End If
                                SortCriteria(0) = NameSort
                                HostApplication.ApplicationState.CurrentOpportunities.Sort(SortCriteria)
                                HostApplication.UILookupManager.LookupAllOpportunities()
                            End If
                            ' A missing opportunity list is fetched from the framework with no
                            ' filter. Because this check comes after the empty-list check, a list
                            ' that was Nothing skips the sort and lookup above.
                            If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                                HostApplication.ApplicationState.CurrentOpportunities = HostFramework.Opportunities.GetOpportunities(Nothing)
                            End If
                            ' The count is read after any loading above, so positions cover
                            ' whatever the host list now holds.
                            For Opportunity As Integer = 1 To HostApplication.ApplicationState.CurrentOpportunities.Count
                                VirtualEntityList.Add(Opportunity)
                            Next
                        End If


                    ' Users and custom schema tables add no positions, so their grid shows no
                    ' rows.
                    Case ACTData.ACTTableName.Users  ' Users / Team members  Not handed
                    Case ACTData.ACTTableName.CustomTables  ' User Definied tables from DB Schema Not handed
                    Case Else
                        ' Any other table takes its positions from EntityList, and the list stays
                        ' empty when EntityList is Nothing.
                        If Not EntityList Is Nothing Then
                            For Custom As Integer = 1 To EntityList.Count
                                VirtualEntityList.Add(Custom)
                            Next
                        End If
                End Select
            Catch ex As Exception
                LogError.Write(ex, "UpdateEntityDataSourceVirtual")
            End Try
        End Function

End Class
