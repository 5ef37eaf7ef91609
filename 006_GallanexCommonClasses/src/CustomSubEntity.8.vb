' Duplicates a sub-entity record and gathers the contacts, companies, groups and opportunities
' linked to a list of sub-entities. SubEntityItemDuplicate adds each copy through the caller's
' binding source, then fills in its links and field values and saves it. When the duplicate dialog
' is used, the preferences object it was given decides the copy count, how each link type is
' filled, which fields are copied and which child tables are copied with their parent record. The
' four list overloads share one pattern: they collect IDs from every sub-entity's linked records,
' optionally invert the set against every record of that type in the framework, and resolve the
' IDs into a list. SubEntityItemManageAttach opens a dialog and returns whether it closed with OK.
Imports Act.Framework
Imports Act.UI
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraDialogs

Partial Public Class CustomSubEntity

#Region " Events and Event Consumers "

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns the last copy created. It returns Nothing when the dialog is not confirmed, when a
    ''' copy ends up with no links, or when a PermissionDeniedException is caught and shown. Any
    ''' other exception is thrown again to the caller.
    ''' </summary>
    Public Shared Function SubEntityItemDuplicate(ByRef HostApplication As ActApplication, ByRef HostFramework As ActFramework, ByRef MasterSubEntityItem As CustomSubEntityGallanex, ByRef entitybindingsource As BindingSource, ByRef entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByRef PreferencesNetwork As Preferences_Impact, ByRef PreferencesEntity As Preferences_View, ByRef ShowDuplicatePattern As Boolean, ByRef RuntimeMode As Boolean) As CustomSubEntityGallanex
        Try
            ' One copy is the default. Only the dialog path reads a different count.
            Dim icount As Integer = 1
            If ShowDuplicatePattern = True Then
                ' The dialog receives PreferencesEntity. Every setting read below (count, link
                ' modes, fields, tables) comes from that object after the dialog closes.
                Using DuplicateForm As New frmDuplicate(HostApplication, HostFramework, entitymanager, PreferencesEntity)
                If DuplicateForm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Return Nothing
                End If
                End Using
                Try
                    ' A value that Convert.ToInt32 cannot turn into a number falls back to one
                    ' copy. A count of 0 skips the loop, so newEntity stays Nothing and that is
                    ' what the event and the return carry.
                    icount = Convert.ToInt32(PreferencesEntity.GetValue("Duplicate Count"))
                Catch ex As Exception
                    icount = 1
                End Try
            End If
            ' The wait cursor is reset on the normal return and on the no-links exit.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim newEntity As CustomSubEntityGallanex = Nothing
            ' Each pass creates and saves one copy. newEntity is overwritten on each pass, so with
            ' a count of 3 three records are added and updated, and only the third is returned and
            ' passed to the event.
            For i = 1 To icount
                ' AddNew puts a pending new item into the bound list. CancelEdit below discards
                ' that pending item if the copy is rejected.
                newEntity = entitybindingsource.AddNew()
                If ShowDuplicatePattern = True Then
                    Dim sortbyCriteria(0) As SortCriteria
                    ' The last-name sort only affects the contacts taken from the master record,
                    ' either here or in the copy-all case of the Select below.
                    sortbyCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                    Dim contactList As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts(sortbyCriteria)
                    Dim companyList As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies()
                    Dim groupList As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups()
                    Dim opportunityList As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities()


                    ' Each link type has three modes. "SELECTABLE" opens a picker for the new
                    ' entity, "NONE" leaves that type unset, and any other value copies the
                    ' master's links. Whether each list ends up Nothing also decides later whether
                    ' child records get links of that type.
                    Select Case PreferencesEntity.GetValue("Duplicate Contacts")
                        Case "SELECTABLE"
                            ' The extended picker form is used only when the network preference is
                            ' exactly "TRUE".
                            contactList = GetContactsfromPicker(HostApplication, HostFramework, newEntity, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False, GallanexEnumorators.ApplicationMode.Runtime)

                        Case "NONE"
                            contactList = Nothing
                        Case Else
                            contactList = MasterSubEntityItem.GetContacts(sortbyCriteria)
                    End Select
                    Select Case PreferencesEntity.GetValue("Duplicate Companies")
                        Case "SELECTABLE"
                            companyList = GetCompaniesFromPicker(HostFramework, newEntity, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))
                        Case "NONE"
                            companyList = Nothing
                        Case Else
                            companyList = MasterSubEntityItem.GetCompanies
                    End Select
                    Select Case PreferencesEntity.GetValue("Duplicate Groups")
                        Case "SELECTABLE"
                            groupList = GetGroupsFromPicker(HostFramework, newEntity, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))
                        Case "NONE"
                            groupList = Nothing
                        Case Else
                            groupList = MasterSubEntityItem.GetGroups
                    End Select
                    Select Case PreferencesEntity.GetValue("Duplicate Opportunities")
                        Case "SELECTABLE"
                            opportunityList = GetOpportunitiesFromPicker(HostFramework, newEntity, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        Case "NONE"
                            opportunityList = Nothing
                        Case Else
                            opportunityList = MasterSubEntityItem.GetOpportunities
                    End Select


                    ' Only lists that are not Nothing are applied. A Nothing list leaves the new
                    ' entity's own links of that type as they are.
                    If Not contactList Is Nothing Then
                        newEntity.SetContacts(contactList)
                    End If
                    If Not companyList Is Nothing Then
                        newEntity.SetCompanies(companyList)
                    End If
                    If Not groupList Is Nothing Then
                        newEntity.SetGroups(groupList)
                    End If
                    If Not opportunityList Is Nothing Then
                        newEntity.SetOpportunities(opportunityList)
                    End If
                    ' The check reads the new entity's links after they are set. Because And is
                    ' used, all four getters are called. If all four are Nothing, the pending row
                    ' is cancelled. Copies already updated in earlier passes stay saved: with a
                    ' count of 3 and a failure on the second pass, the first copy exists and
                    ' Nothing is returned.
                    If newEntity.GetContacts Is Nothing And newEntity.GetCompanies Is Nothing And newEntity.GetGroups Is Nothing And newEntity.GetOpportunities Is Nothing Then
                        System.Windows.Forms.MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        entitybindingsource.CancelEdit()
                        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        Return Nothing
                    End If

                    ' A field is copied only when it is writable, has an alias, its "Duplicate
                    ' Field <Alias>" preference is "TRUE", and the master value is not Nothing and
                    ' not empty as text. A field that fails any of these tests keeps whatever
                    ' value the new item started with.
                    Dim customfields() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = entitymanager.GetCustomEntityFieldDescriptors
                    Dim tmpcustomfield As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    For Each tmpcustomfield In customfields
                        'making sure that we are not parsing special field like FIRST NAME + LAST NAME 
                        If Not tmpcustomfield.IsReadOnly Then
                            If Not tmpcustomfield.Alias Is Nothing Then
                                If PreferencesEntity.GetValue("Duplicate Field " & tmpcustomfield.Alias) = "TRUE" Then
                                    If Not tmpcustomfield.GetValue(MasterSubEntityItem) Is Nothing Then
                                        If tmpcustomfield.GetValue(MasterSubEntityItem).ToString <> String.Empty Then
                                            'Clone data from the original Entity to the new one.
                                            tmpcustomfield.SetValue(newEntity, tmpcustomfield.GetValue(MasterSubEntityItem))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' For each custom sub-entity type whose "Duplicate Table <Name>" preference is
                    ' "TRUE", each child of the master record gets a new counterpart under the
                    ' copy.
                    Dim subentities() As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities
                    Dim tmpentitydescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                    For Each tmpentitydescriptor In subentities
                        If PreferencesEntity.GetValue("Duplicate Table " & tmpentitydescriptor.Name) = "TRUE" Then
                            Dim mentitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            ' If no manager is found for the table name, that table is skipped.
                            mentitymanager = GetEntityManager(HostFramework, tmpentitydescriptor.Name)
                            If Not mentitymanager Is Nothing Then
                                ' The children are the records GetChildSubEntityList returns for
                                ' the master's ID.
                                Dim mentitylist As CustomEntityList(Of CustomSubEntityGallanex) = GetChildSubEntityList(HostFramework, mentitymanager, MasterSubEntityItem.ID, Nothing)
                                For Each duplicateentity As CustomSubEntityGallanex In mentitylist
                                    ' The counterpart is created by the child table's own manager,
                                    ' not by the parent's binding source.
                                    Dim dupentity As CustomSubEntityGallanex = mentitymanager.CreateEntity
                                    Dim dupcontacts As Act.Framework.Contacts.ContactList = duplicateentity.GetContacts()
                                    Dim dupcompanies As Act.Framework.Companies.CompanyList = duplicateentity.GetCompanies()
                                    Dim dupgroups As Act.Framework.Groups.GroupList = duplicateentity.GetGroups()
                                    Dim dupopportunities As Act.Framework.Opportunities.OpportunityList = duplicateentity.GetOpportunities()
                                    ' The child copy takes its links from the original child, not
                                    ' from the parent's choice. The parent's list only acts as a
                                    ' switch. For example, with "Duplicate Contacts" set to
                                    ' "NONE", contactList is Nothing, so no copied child gets
                                    ' contacts.
                                    If Not contactList Is Nothing Then
                                        dupentity.SetContacts(dupcontacts)
                                    End If
                                    If Not companyList Is Nothing Then
                                        dupentity.SetCompanies(dupcompanies)
                                    End If
                                    If Not groupList Is Nothing Then
                                        dupentity.SetGroups(dupgroups)
                                    End If
                                    If Not opportunityList Is Nothing Then
                                        dupentity.SetOpportunities(dupopportunities)
                                    End If
                                    Dim allSubEntityFields() As CustomEntityFieldDescriptor = mentitymanager.GetCustomEntityFieldDescriptors
                                    For Each thefield As CustomEntityFieldDescriptor In allSubEntityFields
                                        If Not thefield.IsReadOnly Then
                                            If Not thefield.GetValue(duplicateentity) Is Nothing Then
                                                If thefield.GetValue(duplicateentity).ToString <> String.Empty Then
                                                End If
                                            End If
                                        End If
                                    Next
                                    ''attach the subentity to parent instance in the actual entity manager
                                    Dim parentidfield As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", mentitymanager)
                                    ' These two fields tie the child copy to newEntity. The parent
                                    ' ID is stored as text, next to the name of the parent's
                                    ' entity type.
                                    parentidfield.SetValue(dupentity, newEntity.ID.ToString)
                                    Dim parentnamefield As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", mentitymanager)
                                    parentnamefield.SetValue(dupentity, entitymanager.ManagedEntity.Name)
                                Next
                            End If
                        End If
                    Next


                Else
                    ' Without the dialog, all of the master's links are copied unsorted. No picker
                    ' is shown and there is no at-least-one-link check.
                    Dim contactList As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts
                    Dim companyList As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies
                    Dim groupList As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups
                    Dim opportunityList As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities

                    If Not contactList Is Nothing Then
                        newEntity.SetContacts(contactList)
                    End If
                    If Not companyList Is Nothing Then
                        newEntity.SetCompanies(companyList)
                    End If
                    If Not groupList Is Nothing Then
                        newEntity.SetGroups(groupList)
                    End If
                    If Not opportunityList Is Nothing Then
                        newEntity.SetOpportunities(opportunityList)
                    End If
                    ' Here every writable field whose master value is not Nothing is copied,
                    ' including empty text and fields without an alias. No per-field preference is
                    ' read and no child tables are copied.
                    Dim customfields() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = entitymanager.GetCustomEntityFieldDescriptors
                    Dim tmpcustomfield As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    For Each tmpcustomfield In customfields
                        If Not tmpcustomfield.IsReadOnly Then
                            If Not tmpcustomfield.GetValue(MasterSubEntityItem) Is Nothing Then
                                tmpcustomfield.SetValue(newEntity, tmpcustomfield.GetValue(MasterSubEntityItem))
                            End If
                        End If
                    Next
                End If
                ' Update saves this pass's copy in both branches before the next pass begins.
                newEntity.Update()
            Next

            ' The event args carry the last copy, the managed type name, the manager, the binding
            ' source and the preferences.
            Dim e As New CustomEntityItemEventArgs(newEntity, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, Nothing, PreferencesEntity)
            RaiseEvent EventAfterDuplicate(newEntity, e)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Return newEntity
        Catch Ex As Act.Framework.PermissionDeniedException
            ' A permission failure is shown as a warning, and control then reaches the final
            ' Return Nothing.
            MessageBox.Show(Ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens frmEntityManageAttached for the item, the table type and the field list. Returns True
    ''' only when the dialog result is OK.
    ''' </summary>
    Public Shared Function SubEntityItemManageAttach(ByVal hostApplication As Object, ByVal hostFramework As ActFramework, ByVal subEntityItem As CustomSubEntityGallanex, ByVal tableType As ACTData.ACTTableName, ByVal aryFieldlist As System.Collections.ArrayList) As Boolean
        Try
            Dim loadCustEntity As New frmEntityManageAttached(hostApplication, hostFramework, subEntityItem, tableType, aryFieldlist)
            If loadCustEntity.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Collects the IDs of contacts linked to any sub-entity in the list. With lReverseLookup it
    ''' returns every contact in the framework that is not linked to any of them; otherwise it
    ''' returns the linked contacts.
    ''' </summary>
    Overloads Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList

        'Step 1: build a list of parent entity IDs from the entity list.
        Dim aryContactIDs(0) As System.Guid
        Try

            ' i counts the collected IDs, and the array grows one slot per ID. Duplicates are
            ' kept: with A linked to c1 and c2 and B linked to c2, the array holds c1, c2, c2.
            Dim i As Integer = 0
            For Each tmpSubEntity As CustomSubEntityGallanex In CustomEntityList
                If Not (tmpSubEntity.GetContacts Is Nothing) Then
                    For Each tmpcontact As Act.Framework.Contacts.Contact In tmpSubEntity.GetContacts
                        ReDim Preserve aryContactIDs(i)
                        aryContactIDs(i) = tmpcontact.ID
                        i += 1
                    Next
                End If
            Next

            If lReverseLookup = True Then
                Dim allcontacts As Act.Framework.Contacts.ContactList
                ' The inverse set is built by scanning every contact the framework returns.
                allcontacts = HostFramework.Contacts.GetContacts
                ' One slot per contact. Slots the loop does not fill are trimmed before
                ' GetContactsByID.
                Dim aryContactInverseIDs(allcontacts.Count - 1) As System.Guid
                Dim j As Integer = 0
                For Each tmpcontact As Act.Framework.Contacts.Contact In allcontacts
                    Dim FoundID As Boolean = False
                    ' This is a linear scan of the collected IDs for each contact, so the work
                    ' grows with the number of contacts times the number of collected IDs.
                    For Each tmpID As Object In aryContactIDs
                        If CType(tmpID, System.Guid) = tmpcontact.ID Then
                            FoundID = True
                            Exit For
                        End If
                    Next
                    If FoundID = False Then
                        Try
                            aryContactInverseIDs(j) = tmpcontact.ID
                            j += 1
                        Catch ex As Exception
                            Dim es As String = "SS"
                        End Try
                    End If
                Next
                ' The array is trimmed to the j IDs that were filled. For example, with 5 contacts
                ' of which 2 are linked, j is 3. If every contact is linked, j is 0 and ReDim to
                ' -1 leaves a zero-length array.
                ReDim Preserve aryContactInverseIDs(j - 1)
                ' The inverse path resolves IDs directly through the framework's GetContactsByID,
                ' while the forward path goes through Contacts.GetContactListByIDs.
                Return HostFramework.Contacts.GetContactsByID(Nothing, aryContactInverseIDs)
            End If

            Return Contacts.GetContactListByIDs(HostFramework, Nothing, aryContactIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like the contact version, but it tests membership with ArrayList.Contains and grows
    ''' the inverted array one slot per unlinked company. Both paths resolve IDs through
    ''' Companies.GetCompanyListByIDs.
    ''' </summary>
    Overloads Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList

        'Step 1: build a list of parent entity IDs from the entity list.
        Dim arycompanyIDs(0) As System.Guid
        Try

            ' Each linked company adds one ID, and a company linked to several sub-entities is
            ' added once for each link.
            Dim i As Integer = 0
            For Each tmpSubEntity As CustomSubEntityGallanex In CustomEntityList
                If Not (tmpSubEntity.GetCompanies Is Nothing) Then
                    For Each tmpCompany As Act.Framework.Companies.Company In tmpSubEntity.GetCompanies
                        ReDim Preserve arycompanyIDs(i)
                        arycompanyIDs(i) = tmpCompany.ID
                        i += 1
                    Next
                End If
            Next

            If lReverseLookup = True Then
                Dim arylist As System.Collections.ArrayList = New System.Collections.ArrayList
                ' Contains compares the boxed Guids by value, so a company matches whichever
                ' sub-entity it came from.
                arylist.AddRange(arycompanyIDs)
                Dim aryInvertedcompanyIDs(0) As System.Guid
                Dim a As Integer = 0
                ' For example, with companies k1, k2 and k3 where only k2 is linked, the inverted
                ' array ends as k1, k3 and a is 2.
                For Each tmpCompany As Act.Framework.Companies.Company In HostFramework.Companies.GetCompanies
                    If arylist.Contains(tmpCompany.ID) = False Then
                        ReDim Preserve aryInvertedcompanyIDs(a)
                        aryInvertedcompanyIDs(a) = tmpCompany.ID
                        a += 1
                    End If
                Next
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, aryInvertedcompanyIDs)
            End If

            Return Companies.GetCompanyListByIDs(HostFramework, Nothing, arycompanyIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as the company version, applied to groups and
    ''' Groups.GetGroupListByIDs.
    ''' </summary>
    Overloads Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList

        'Step 1: build a list of parent entity IDs from the entity list.
        Dim arygroupIDs(0) As System.Guid
        Try

            ' One ID is added per group link. A group shared by two sub-entities is listed twice.
            Dim i As Integer = 0
            For Each tmpSubEntity As CustomSubEntityGallanex In CustomEntityList
                If Not (tmpSubEntity.GetGroups Is Nothing) Then
                    For Each tmpGroup As Act.Framework.Groups.Group In tmpSubEntity.GetGroups
                        ReDim Preserve arygroupIDs(i)
                        arygroupIDs(i) = tmpGroup.ID
                        i += 1
                    Next
                End If
            Next

            If lReverseLookup = True Then
                Dim arylist As System.Collections.ArrayList = New System.Collections.ArrayList
                arylist.AddRange(arygroupIDs)
                Dim aryInvertedgroupIDs(0) As System.Guid
                Dim a As Integer = 0
                ' Each group the framework returns that is not in the collected set is appended,
                ' growing the inverted array one slot at a time.
                For Each tmpGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroups
                    If arylist.Contains(tmpGroup.ID) = False Then
                        ReDim Preserve aryInvertedgroupIDs(a)
                        aryInvertedgroupIDs(a) = tmpGroup.ID
                        a += 1
                    End If
                Next
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, aryInvertedgroupIDs)
            End If

            Return Groups.GetGroupListByIDs(HostFramework, Nothing, arygroupIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as the company version, applied to opportunities and
    ''' Opportunities.GetOpportunityListByIDs.
    ''' </summary>
    Overloads Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList

        'Step 1: build a list of parent entity IDs from the entity list.
        Dim aryopportunityIDs(0) As System.Guid
        Try

            ' One ID is added per opportunity link, in the order the list and each sub-entity's
            ' links are enumerated.
            Dim i As Integer = 0
            For Each tmpSubEntity As CustomSubEntityGallanex In CustomEntityList
                If Not (tmpSubEntity.GetOpportunities Is Nothing) Then
                    For Each tmpOpportunity As Act.Framework.Opportunities.Opportunity In tmpSubEntity.GetOpportunities
                        ReDim Preserve aryopportunityIDs(i)
                        aryopportunityIDs(i) = tmpOpportunity.ID
                        i += 1
                    Next
                End If
            Next

            If lReverseLookup = True Then
                Dim arylist As System.Collections.ArrayList = New System.Collections.ArrayList
                arylist.AddRange(aryopportunityIDs)
                Dim aryInvertedopportunityIDs(0) As System.Guid
                Dim a As Integer = 0
                ' Each opportunity the framework returns that no listed sub-entity links to is
                ' added to the inverted array.
                For Each tmpOpportunity As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities
                    If arylist.Contains(tmpOpportunity.ID) = False Then
                        ReDim Preserve aryInvertedopportunityIDs(a)
                        aryInvertedopportunityIDs(a) = tmpOpportunity.ID
                        a += 1
                    End If
                Next
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aryInvertedopportunityIDs)
            End If

            Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aryopportunityIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
End Class
