' Collects the contacts, companies, groups and opportunities linked to custom sub-entities, and
' adds or removes single links on one sub-entity. The four show functions share one pattern:
' gather the IDs linked to every entity in a list, then look them up directly, or with a reverse
' flag look up every record of that kind whose ID was not gathered. The add and remove functions
' read the entity's current link list, build a new ID array with one ID added or filtered out,
' look those IDs up through the host framework and pass the result to the matching Set method.
' Every function rethrows any exception it catches, so callers see failures from the framework
' calls.
Imports Act
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Addresses
Imports Act.Framework.Contacts

Partial Public Class CustomSubEntity

#Region "CRM Show Functions"

    ''' <summary>
    ''' Returns the contacts linked to any entity in CustomEntityList, or with lReverseLookup set,
    ''' every contact in the host framework that none of them links to.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Framework.ActFramework, ByVal CustomEntityList As Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Framework.Contacts.ContactList
        Try
            Dim ContactList As Framework.Contacts.ContactList

            ' Starts with one element holding Guid.Empty. If no entity has contacts, that single
            ' empty Guid is the array passed to the lookup.
            Dim arrCustomEntityIDs(0) As Guid
            Dim i As Integer = 0
            For Each myCustomSubEntityGallanex As CustomSubEntityGallanex In CustomEntityList
                ' GetContacts(Nothing) is called twice per entity: once for the null check and
                ' again to enumerate the contacts.
                If Not myCustomSubEntityGallanex.GetContacts(Nothing) Is Nothing Then
                    For Each objContact As Framework.Contacts.Contact In myCustomSubEntityGallanex.GetContacts(Nothing)
                        ' The array grows by one slot per contact. For two entities with 2 and 1
                        ' contacts, its length goes 1, 2, 3, with i ending at 3. The first ReDim
                        ' keeps the length at 1 and overwrites the placeholder. A contact linked
                        ' to several entities is stored once per entity.
                        ReDim Preserve arrCustomEntityIDs(i)
                        arrCustomEntityIDs(i) = objContact.ID
                        i = i + 1
                    Next
                End If
            Next


            'Need to get all the Contact objects that are not booked directly in the List
            If Not lReverseLookup Then
                ' The direct lookup goes through the shared Contacts.GetContactListByIDs. The
                ' reverse branch instead calls HostFramework.Contacts.GetContactsByID.
                ContactList = Contacts.GetContactListByIDs(HostFramework, Nothing, arrCustomEntityIDs)
            Else
                ' Reverse lookup loads every contact so that those not linked to any entity can be
                ' kept.
                Dim FirstList As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ' One slot per contact; slots past j are trimmed before the lookup.
                Dim SecondArray(FirstList.Count - 1) As Guid
                Dim j As Integer = 0
                For Each objCont As Framework.Contacts.Contact In FirstList
                    Dim lFound As Boolean = False
                    ' Linear scan of the linked IDs for each contact, so the cost grows with the
                    ' number of contacts times the number of links.
                    For Each iId In arrCustomEntityIDs
                        If iId = objCont.ID Then
                            lFound = True
                            Exit For
                        End If
                    Next

                    ' Only contacts whose ID never matched are stored. j is both the next free
                    ' slot and the running count.
                    If Not lFound Then
                        Try
                            SecondArray(j) = objCont.ID
                            j = j + 1
                        Catch ex As Exception
                            Dim strTest As String = "SS"
                        End Try

                    End If
                Next

                ' j counts the contacts actually stored.
                ReDim Preserve SecondArray(j - 1)
                ' If every contact was linked, j is 0 and the ReDim above leaves a zero-length
                ' array for this lookup.
                ContactList = HostFramework.Contacts.GetContactsByID(Nothing, SecondArray)
            End If


            Return ContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like GetContacts for companies. The reverse branch tests membership through an
    ''' ArrayList rather than a nested loop.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Framework.ActFramework, ByVal CustomEntityList As Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Framework.Companies.CompanyList
        Try
            Dim CompanyList As Framework.Companies.CompanyList

            ' Also starts with one Guid.Empty slot. That slot is what reaches the lookup, or the
            ' exclusion list, when no company is linked.
            Dim arrCustomEntityIDs(0) As Guid
            ' i is not initialised, but a VB Integer defaults to 0, so the first ReDim gives one
            ' element.
            Dim i As Integer
            For Each myCustomSubEntityGallanex As CustomSubEntityGallanex In CustomEntityList
                If Not myCustomSubEntityGallanex.GetCompanies(Nothing) Is Nothing Then
                    For Each Company As Framework.Companies.Company In myCustomSubEntityGallanex.GetCompanies(Nothing)
                        ReDim Preserve arrCustomEntityIDs(i)
                        arrCustomEntityIDs(i) = Company.ID
                        i = i + 1
                    Next
                End If
            Next

            'Need to get all the Company objects that are not booked directly in the List
            If Not lReverseLookup Then
                CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, arrCustomEntityIDs)
            Else
                ' Each Guid is boxed into the ArrayList. Contains compares the boxed values by
                ' Equals, so matching is by Guid value, not by reference.
                Dim arrFound As New ArrayList
                arrFound.AddRange(arrCustomEntityIDs)

                ' Starts with one Guid.Empty slot. If every company is already linked, nothing is
                ' appended and that single empty Guid is passed to GetCompanyListByIDs.
                Dim arrIDs(0) As Guid
                Dim i_arrIDs As Integer = 0
                For Each objCompany As Framework.Companies.Company In HostFramework.Companies.GetCompanies(Nothing)
                    ' Each unlinked company grows arrIDs by one. With 5 companies of which 2 are
                    ' linked, the array ends with 3 elements and i_arrIDs is 3.
                    If Not arrFound.Contains(objCompany.ID) Then
                        ReDim Preserve arrIDs(i_arrIDs)
                        arrIDs(i_arrIDs) = objCompany.ID
                        i_arrIDs = i_arrIDs + 1
                    End If
                Next

                ' Both branches use the same shared lookup, so the result type and behaviour match
                ' the direct case.
                CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, arrIDs)
            End If

            Return CompanyList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetCompanies, applied to groups and their ID lookup.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Framework.ActFramework, ByVal CustomEntityList As Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Framework.Groups.GroupList
        Try
            Dim GroupList As Framework.Groups.GroupList

            ' One Guid.Empty slot to start. It is overwritten by the first group, or passed on
            ' unchanged when no entity has groups.
            Dim arrCustomEntityIDs(0) As Guid
            Dim i As Integer
            For Each myCustomSubEntityGallanex As CustomSubEntityGallanex In CustomEntityList
                If Not myCustomSubEntityGallanex.GetGroups(Nothing) Is Nothing Then
                    For Each Group As Framework.Groups.Group In myCustomSubEntityGallanex.GetGroups(Nothing)
                        ReDim Preserve arrCustomEntityIDs(i)
                        arrCustomEntityIDs(i) = Group.ID
                        i = i + 1
                    Next
                End If
            Next

            'Need to get all the Group objects that are not booked directly in the List
            If Not lReverseLookup Then
                GroupList = Groups.GetGroupListByIDs(HostFramework, Nothing, arrCustomEntityIDs)
            Else
                ' The linked group IDs, including the placeholder Guid.Empty when none were found,
                ' form the exclusion set.
                Dim arrFound As New ArrayList
                arrFound.AddRange(arrCustomEntityIDs)

                ' Stays a single Guid.Empty element when every group in the framework is already
                ' linked to the entities.
                Dim arrIDs(0) As Guid
                Dim i_arrIDs As Integer = 0
                For Each objGroup As Framework.Groups.Group In HostFramework.Groups.GetGroups(Nothing)
                    If Not arrFound.Contains(objGroup.ID) Then
                        ReDim Preserve arrIDs(i_arrIDs)
                        arrIDs(i_arrIDs) = objGroup.ID
                        i_arrIDs = i_arrIDs + 1
                    End If
                Next

                ' Both the direct and reverse results come from Groups.GetGroupListByIDs.
                GroupList = Groups.GetGroupListByIDs(HostFramework, Nothing, arrIDs)
            End If


            Return GroupList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetCompanies, applied to opportunities.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As Framework.ActFramework, ByVal CustomEntityList As Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Framework.Opportunities.OpportunityList
        Try
            Dim OpportunityList As Framework.Opportunities.OpportunityList

            ' One Guid.Empty slot to start, overwritten by the first linked opportunity if any.
            Dim arrCustomEntityIDs(0) As Guid
            Dim i As Integer
            For Each myCustomSubEntityGallanex As CustomSubEntityGallanex In CustomEntityList
                If Not myCustomSubEntityGallanex.GetOpportunities(Nothing) Is Nothing Then
                    For Each Opportunity As Framework.Opportunities.Opportunity In myCustomSubEntityGallanex.GetOpportunities(Nothing)
                        ReDim Preserve arrCustomEntityIDs(i)
                        arrCustomEntityIDs(i) = Opportunity.ID
                        i = i + 1
                    Next
                End If
            Next

            'Need to get all the Opportunity objects that are not booked directly in the List
            If Not lReverseLookup Then
                OpportunityList = Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arrCustomEntityIDs)
            Else
                ' The gathered IDs serve only as an exclusion set here. Duplicates from
                ' opportunities linked to several entities do not change the result.
                Dim arrFound As New ArrayList
                arrFound.AddRange(arrCustomEntityIDs)

                ' Grows one slot per opportunity not found in arrFound, and holds only Guid.Empty
                ' if none qualify.
                Dim arrIDs(0) As Guid
                Dim i_arrIDs As Integer = 0
                For Each objOpportunity As Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not arrFound.Contains(objOpportunity.ID) Then
                        ReDim Preserve arrIDs(i_arrIDs)
                        arrIDs(i_arrIDs) = objOpportunity.ID
                        i_arrIDs = i_arrIDs + 1
                    End If
                Next

                ' The reverse result is looked up by the same shared method as the direct one.
                OpportunityList = Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arrIDs)
            End If


            Return OpportunityList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Add/Remove CRM Linkage"

    'Adding Links
    Public Shared Function AddContactToEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cContact As Framework.Contacts.Contact) As Boolean
        ' SetContacts replaces the whole link set, so the current contacts are read first and sent
        ' back together with the new one. The new contact's ID goes in first, followed by the
        ' existing ones.
        Try
            Dim arrGuids As New ArrayList
            arrGuids.Add(cContact.ID)
            ' A Nothing list is treated as no existing links, so the new contact alone is linked.
            Dim ContactList As Framework.Contacts.ContactList = cCustomSubEntityGallanex.GetContacts(Nothing)
            If Not ContactList Is Nothing Then
                For Each Contact As Framework.Contacts.Contact In ContactList
                    arrGuids.Add(Contact.ID)
                Next
            End If
            ' Sized from the ArrayList count. With 3 existing contacts plus the new one, the upper
            ' bound is 3, giving 4 slots.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            ' item is typed Object. Each boxed Guid is converted back to Guid when assigned into
            ' the array.
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The IDs are resolved to Contact objects through the host framework before being
            ' stored on the entity. Success always returns True; failures arrive as exceptions.
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds one group by rewriting the entity's full group link list with that group's ID placed
    ''' first.
    ''' </summary>
    Public Shared Function AddGroupToEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cGroup As Framework.Groups.Group) As Boolean
        Try
            Dim arrGuids As New ArrayList
            arrGuids.Add(cGroup.ID)
            Dim GroupList As Framework.Groups.GroupList = cCustomSubEntityGallanex.GetGroups(Nothing)
            If Not GroupList Is Nothing Then
                For Each Group As Framework.Groups.Group In GroupList
                    arrGuids.Add(Group.ID)
                Next
            End If
            ' One slot for the new group plus one per existing group.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' Replaces the entity's groups with those resolved from the combined IDs.
            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds one company by rebuilding the full company link list, since SetCompanies replaces it as
    ''' a whole.
    ''' </summary>
    Public Shared Function AddCompanyToEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cCompany As Framework.Companies.Company) As Boolean
        Try
            Dim arrGuids As New ArrayList
            arrGuids.Add(cCompany.ID)
            Dim CompanyList As Framework.Companies.CompanyList = cCustomSubEntityGallanex.GetCompanies(Nothing)
            If Not CompanyList Is Nothing Then
                For Each Company As Framework.Companies.Company In CompanyList
                    arrGuids.Add(Company.ID)
                Next
            End If

            ' Upper bound is count minus 1, so every collected ID gets a slot.
            Dim arrToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrToLink(i) = item
                i = i + 1
            Next

            ' The resolved company list replaces the previous set on the entity.
            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, arrToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds one opportunity by reading the existing links, prepending the new ID and writing the
    ''' whole set back.
    ''' </summary>
    Public Shared Function AddOpportunityToEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cOpportunity As Framework.Opportunities.Opportunity) As Boolean
        Try
            Dim arrGuids As New ArrayList
            arrGuids.Add(cOpportunity.ID)
            Dim OpportunityList As Framework.Opportunities.OpportunityList = cCustomSubEntityGallanex.GetOpportunities(Nothing)
            If Not OpportunityList Is Nothing Then
                For Each Opportunity As Framework.Opportunities.Opportunity In OpportunityList
                    arrGuids.Add(Opportunity.ID)
                Next
            End If
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The opportunities looked up by ID become the entity's complete opportunity link set.
            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Removing Links
    Public Shared Function RemoveContactFromEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cContact As Framework.Contacts.Contact) As Boolean
        Try
            ' Removal rebuilds the link list without the given contact. Contacts that do not match
            ' are kept in their original order.
            Dim arrGuids As New ArrayList
            Dim ContactList As Framework.Contacts.ContactList = cCustomSubEntityGallanex.GetContacts(Nothing)
            If Not ContactList Is Nothing Then
                For Each Contact As Framework.Contacts.Contact In ContactList
                    ' Comparison is by ID, so every entry with that ID is dropped, not just the
                    ' first one.
                    If Contact.ID <> cContact.ID Then
                        arrGuids.Add(Contact.ID)
                    End If
                Next
            End If
            ' If the entity had no contacts, or only the removed one, the count is 0. The bound is
            ' then -1 and the array is empty.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The remaining IDs are resolved and written back, replacing the previous contact
            ' links.
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function RemoveGroupFromEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cGroup As Framework.Groups.Group) As Boolean
        Try
            ' Same removal pattern for groups: keep every linked group whose ID differs from
            ' cGroup.
            Dim arrGuids As New ArrayList
            Dim GroupList As Framework.Groups.GroupList = cCustomSubEntityGallanex.GetGroups(Nothing)
            If Not GroupList Is Nothing Then
                For Each Group As Framework.Groups.Group In GroupList
                    ' Matching on ID, so a group instance other than the linked one still removes
                    ' the link if it has the same ID.
                    If Group.ID <> cGroup.ID Then
                        arrGuids.Add(Group.ID)
                    End If
                Next
            End If
            ' Empty when no other groups remain, and that empty array is what gets looked up.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The filtered group list replaces the entity's groups entirely.
            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function RemoveCompanyFromEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cCompany As Framework.Companies.Company) As Boolean
        Try
            ' Same removal pattern for companies: the new link set is every linked company except
            ' cCompany.
            Dim arrGuids As New ArrayList
            Dim CompanyList As Framework.Companies.CompanyList = cCustomSubEntityGallanex.GetCompanies(Nothing)
            If Not CompanyList Is Nothing Then
                For Each Company As Framework.Companies.Company In CompanyList
                    ' Every entry with cCompany's ID is left out of the rebuilt list.
                    If Company.ID <> cCompany.ID Then
                        arrGuids.Add(Company.ID)
                    End If
                Next
            End If
            ' Bound is the remaining count minus 1. It becomes -1, an empty array, when nothing
            ' remains.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The remaining companies are written back as the full link set.
            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function RemoveOpportunityFromEntity(ByVal HostFramework As Framework.ActFramework, ByVal cCustomSubEntityGallanex As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal cOpportunity As Framework.Opportunities.Opportunity) As Boolean
        Try
            ' Same removal pattern for opportunities, rebuilding the link set without
            ' cOpportunity.
            Dim arrGuids As New ArrayList
            Dim OpportunityList As Framework.Opportunities.OpportunityList = cCustomSubEntityGallanex.GetOpportunities(Nothing)
            If Not OpportunityList Is Nothing Then
                For Each Opportunity As Framework.Opportunities.Opportunity In OpportunityList
                    ' Filtering is by ID, so every link to that opportunity is removed.
                    If Opportunity.ID <> cOpportunity.ID Then
                        arrGuids.Add(Opportunity.ID)
                    End If
                Next
            End If

            ' Zero-length when cOpportunity was the only linked opportunity or none were linked.
            Dim arrContactsToLink(arrGuids.Count - 1) As Guid
            Dim i As Integer = 0
            For Each item In arrGuids
                arrContactsToLink(i) = item
                i = i + 1
            Next

            ' The filtered, re-resolved list replaces all of the entity's opportunity links.
            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, arrContactsToLink))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
