' Duplicates a custom sub-entity record and gathers the contacts, companies, groups or
' opportunities linked to a list of such records, as shared helpers on the partial CustomSubEntity
' class. SubEntityItemDuplicate adds each copy through the caller's BindingSource. It can be
' guided by a pattern dialog whose choices are read back from the PreferencesEntity object, and it
' raises AfterDuplicate once, with the last copy, after the loop. The four list getters share one
' scheme: they collect the IDs of every linked item across the list, then either look those IDs up
' or, in reverse mode, look up every item in the database whose ID is not among them.
' AddContactToEntity rebuilds an item's contact list with one extra contact.
Imports Act.Framework
Imports Act.Framework.Notes
Imports Act.Framework.Actions
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports bc = bcParser

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Shared event raised once per completed SubEntityItemDuplicate call, after every copy is
    ''' saved. The sender is the last copy made, and the args carry that copy, the entity name, the
    ''' manager, the binding source and the view preferences.
    ''' </summary>
    Public Shared Event AfterDuplicate As EventHandlerEntity

#Region " Custom Property Handlers "

    ''' <summary>
    ''' Creates lDuplicateCount copies of MasterSubEntityItem and returns the last one. It returns
    ''' Nothing when the dialog is not accepted, when a patterned copy ends up with no associations,
    ''' or when a PermissionDeniedException is caught. With ShowDuplicatePattern off, one copy is
    ''' made with all associations and every writable non-Nothing field. With it on, preferences
    ''' decide which associations, fields and child sub-entity tables are carried over.
    ''' </summary>
    Public Shared Function SubEntityItemDuplicate(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal MasterSubEntityItem As CustomSubEntityGallanex, ByVal entitybindingsource As System.Windows.Forms.BindingSource, ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal PreferencesNetwork As Gallanex.Common.Toolkit.Preferences_Impact, ByVal PreferencesEntity As Gallanex.Common.Toolkit.Preferences_View, ByVal ShowDuplicatePattern As Boolean, ByVal RuntimeMode As Boolean) As CustomSubEntityGallanex
        Try

            ' Stays 1 unless the pattern dialog is shown and accepted, so the plain path always
            ' makes exactly one copy.
            Dim lDuplicateCount As Integer = 1
            'check for duplicate pattern choser
            If ShowDuplicatePattern Then
                'pattern chooser
                Dim form As New frmDuplicate(HostApplication, HostFramework, entitymanager, PreferencesEntity)
                ' The result is captured before Dispose. Any result other than OK returns before
                ' AddNew is called, so no row is created.
                Dim Result As System.Windows.Forms.DialogResult = form.ShowDialog()
                form.Dispose()
                If Result <> Windows.Forms.DialogResult.OK Then
                    Return Nothing
                Else
                    'get duplicate count
                    Try
                        'Set the duplicate count
                        lDuplicateCount = Convert.ToInt32(PreferencesEntity.GetValue("Duplicate Count"))
                    Catch ex As Exception
                        ' A missing or non-numeric "Duplicate Count" preference falls back to a
                        ' single copy instead of failing the whole duplicate.
                        lDuplicateCount = 1
                    End Try
                End If
            End If
            'set the busy state
            Cursor.Current = Cursors.WaitCursor
            ' Reassigned on every pass, so after the loop it holds only the last copy, which is
            ' what the event and the return value use. If the count read is zero or negative the
            ' loop body never runs and it stays Nothing.
            Dim mCustomSubEntityItem As CustomSubEntityGallanex = Nothing
            Dim lDuplicateCounter As Integer
            'loop for the duplicate count
            For lDuplicateCounter = 1 To lDuplicateCount
                ' AddNew puts a fresh row into the caller's binding source on each pass. The cast
                ' throws if the list produces anything other than a CustomSubEntityGallanex.
                mCustomSubEntityItem = DirectCast(entitybindingsource.AddNew, CustomSubEntityGallanex)
                If ShowDuplicatePattern Then


                    'create lists for associated entities
                    Dim mContactList As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts()
                    Dim mCompanyList As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies()
                    Dim mGroupList As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups()
                    Dim mOpportunityList As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities()

                    'contacts
                    Select Case PreferencesEntity.GetValue("Duplicate Contacts")
                        ' The preference value picks the source. "SELECTABLE" opens a picker for
                        ' the new item, "NONE" drops the association, and any other value,
                        ' including an unset one, copies the master's list again.
                        Case "SELECTABLE"
                            ' IIf turns the "ExtendedPickerForm" network preference into a
                            ' Boolean, and only the exact text "TRUE" gives True. The picker
                            ' caption comes from the contact label preference.
                            mContactList = GetContactsfromPicker(HostApplication, HostFramework, mCustomSubEntityItem, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False)
                        Case "NONE"
                            ' Nothing here means the SetContacts call below is skipped, so the
                            ' copy keeps whatever contacts it started with.
                            mContactList = Nothing
                        Case Else
                            mContactList = MasterSubEntityItem.GetContacts()
                    End Select

                    'companies
                    Select Case PreferencesEntity.GetValue("Duplicate Companies")
                        Case "SELECTABLE"
                            ' Same three-way rule as for contacts. The company picker takes only
                            ' the framework, the new item and the company label preference.
                            mCompanyList = GetCompaniesFromPicker(HostFramework, mCustomSubEntityItem, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))
                        Case "NONE"
                            mCompanyList = Nothing
                        Case Else
                            mCompanyList = MasterSubEntityItem.GetCompanies()
                    End Select

                    'groups
                    Select Case PreferencesEntity.GetValue("Duplicate Groups")
                        Case "SELECTABLE"
                            ' Same three-way rule, with the picker driven by the group label
                            ' preference.
                            mGroupList = GetGroupsFromPicker(HostFramework, mCustomSubEntityItem, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))
                        Case "NONE"
                            mGroupList = Nothing
                        Case Else
                            mGroupList = MasterSubEntityItem.GetGroups()
                    End Select

                    'opportunities
                    Select Case PreferencesEntity.GetValue("Duplicate Opportunities")
                        Case "SELECTABLE"
                            ' Same three-way rule, with the picker driven by the opportunity label
                            ' preference.
                            mOpportunityList = GetOpportunitiesFromPicker(HostFramework, mCustomSubEntityItem, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        Case "NONE"
                            mOpportunityList = Nothing
                        Case Else
                            mOpportunityList = MasterSubEntityItem.GetOpportunities()
                    End Select

                    ' Only non-Nothing lists are applied. A list cleared by "NONE" leaves that
                    ' association of the new item untouched.
                    If Not mContactList Is Nothing Then mCustomSubEntityItem.SetContacts(mContactList)
                    If Not mCompanyList Is Nothing Then mCustomSubEntityItem.SetCompanies(mCompanyList)
                    If Not mGroupList Is Nothing Then mCustomSubEntityItem.SetGroups(mGroupList)
                    If Not mOpportunityList Is Nothing Then mCustomSubEntityItem.SetOpportunities(mOpportunityList)

                    'check for at least one entity
                    If mCustomSubEntityItem.GetContacts Is Nothing And mCustomSubEntityItem.GetCompanies Is Nothing And mCustomSubEntityItem.GetGroups Is Nothing And mCustomSubEntityItem.GetOpportunities Is Nothing Then
                        MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' CancelEdit discards the row added by AddNew on this pass. Copies saved
                        ' on earlier passes remain, and AfterDuplicate is not raised.
                        entitybindingsource.CancelEdit()
                        Cursor.Current = Cursors.Default
                        Return Nothing
                    End If

                    'loop the field descriptors
                    For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors
                        'if not readonly field
                        If Not efd.IsReadOnly Then
                            'is this field set in the duplicate fields
                            If Not efd.Alias Is Nothing Then
                                ' Per-field opt-in. For a field alias such as Status the key is
                                ' "Duplicate Field Status", and only the exact value "TRUE" copies
                                ' the field. Fields without an alias are never copied on this
                                ' path.
                                If PreferencesEntity.GetValue("Duplicate Field " & efd.Alias) = "TRUE" Then
                                    'copy the data
                                    If Not efd.GetValue(MasterSubEntityItem) Is Nothing Then
                                        ' Values whose text is empty are skipped, so the copy
                                        ' keeps its own value for that field.
                                        If efd.GetValue(MasterSubEntityItem).ToString <> String.Empty Then
                                            efd.SetValue(mCustomSubEntityItem, efd.GetValue(MasterSubEntityItem))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    'save the entity before its children, so a failing save leaves no orphaned child
                    mCustomSubEntityItem.Update()

                    ' Every custom sub-entity type in the framework is checked. A table is copied
                    ' only when its "Duplicate Table " plus name preference is exactly "TRUE".
                    For Each cet As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        'is this entitiy be duplicated
                        If PreferencesEntity.GetValue("Duplicate Table " & cet.Name) = "TRUE" Then
                            'set entity manager
                            Dim ccet As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            ccet = GetEntityManager(HostFramework, cet.Name)
                            ' A type for which no manager is returned is skipped without any
                            ' message.
                            If Not ccet Is Nothing Then
                                'get the detail of the entity
                                Dim mCustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = GetChildSubEntityList(HostFramework, ccet, MasterSubEntityItem.ID, Nothing)
                                'loop the list
                                For Each mMasterCustomEntity As CustomSubEntityGallanex In mCustomEntityList
                                    ' Children are created through their own manager rather than
                                    ' the binding source, so they are not added to the caller's
                                    ' list. One new child is made for each child of the master.
                                    Dim mCustomEntityItem As CustomSubEntityGallanex = ccet.CreateEntity
                                    'create lists for associated entities
                                    Dim mChildContactList As Act.Framework.Contacts.ContactList = mMasterCustomEntity.GetContacts()
                                    Dim mChildCompanyList As Act.Framework.Companies.CompanyList = mMasterCustomEntity.GetCompanies()
                                    Dim mChildGroupList As Act.Framework.Groups.GroupList = mMasterCustomEntity.GetGroups()
                                    Dim mChildOpportunityList As Act.Framework.Opportunities.OpportunityList = mMasterCustomEntity.GetOpportunities()

                                    ' Each child association is applied only when the parent
                                    ' copy's matching list is not Nothing, so a "NONE" choice for
                                    ' the parent also keeps that association off the copied
                                    ' children. The values applied are the master child's own
                                    ' lists.
                                    If Not mContactList Is Nothing Then mCustomEntityItem.SetContacts(mChildContactList)
                                    If Not mCompanyList Is Nothing Then mCustomEntityItem.SetCompanies(mChildCompanyList)
                                    If Not mGroupList Is Nothing Then mCustomEntityItem.SetGroups(mChildGroupList)
                                    If Not mOpportunityList Is Nothing Then mCustomEntityItem.SetOpportunities(mChildOpportunityList)

                                    'loop the field descriptors
                                    For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In ccet.GetCustomEntityFieldDescriptors
                                        'if not readonly field
                                        If Not efd.IsReadOnly Then
                                            'copy the data
                                            If Not efd.GetValue(mMasterCustomEntity) Is Nothing Then
                                                ' Child fields are copied without any per-field
                                                ' preference, but Nothing and empty-text values are
                                                ' still skipped.
                                                If efd.GetValue(mMasterCustomEntity).ToString <> String.Empty Then
                                                    efd.SetValue(mCustomEntityItem, efd.GetValue(mMasterCustomEntity))
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' Both parent fields are found by alias in the child's manager
                                    ' and written after the field loop, so they override any
                                    ' parent values copied from the master child. The new copy's
                                    ' ID is usable here because the copy was saved before this
                                    ' table loop.
                                    Dim pfd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", ccet)
                                    'set the parent
                                    pfd.SetValue(mCustomEntityItem, mCustomSubEntityItem.ID.ToString)
                                    'set the parent name
                                    Dim pfdn As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", ccet)
                                    ' The parent name is the managed entity name of the caller's
                                    ' manager, the same name passed in the AfterDuplicate args.
                                    pfdn.SetValue(mCustomEntityItem, entitymanager.ManagedEntity.Name)
                                    'save the child
                                    mCustomEntityItem.Update()
                                Next
                            End If
                        End If
                    Next
                Else
                    'create lists for associated entities
                    Dim mContactList As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts()
                    Dim mCompanyList As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies()
                    Dim mGroupList As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups()
                    Dim mOpportunityList As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities()

                    ' Without the pattern dialog, every association list the master has is copied
                    ' as is, and no at-least-one check is made.
                    If Not mContactList Is Nothing Then mCustomSubEntityItem.SetContacts(mContactList)
                    If Not mCompanyList Is Nothing Then mCustomSubEntityItem.SetCompanies(mCompanyList)
                    If Not mGroupList Is Nothing Then mCustomSubEntityItem.SetGroups(mGroupList)
                    If Not mOpportunityList Is Nothing Then mCustomSubEntityItem.SetOpportunities(mOpportunityList)

                    'loop the field descriptors
                    For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors
                        'if not readonly field
                        If Not efd.IsReadOnly Then
                            'copy the data
                            If Not efd.GetValue(MasterSubEntityItem) Is Nothing Then
                                ' On this path every writable field with a non-Nothing value is
                                ' copied, empty text included, with no per-field preference check.
                                efd.SetValue(mCustomSubEntityItem, efd.GetValue(MasterSubEntityItem))
                            End If
                        End If
                    Next

                End If
                'save the entity 
                mCustomSubEntityItem.Update()
            Next

            'raise the create event
            Dim me2 As New CustomEntityItemEventArgs(mCustomSubEntityItem, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, Nothing, PreferencesEntity)
            ' Raised once after the loop, not once per copy, with the last copy as sender.
            RaiseEvent AfterDuplicate(mCustomSubEntityItem, me2)

            'set the busy state
            Cursor.Current = Cursors.Default

            ' Callers get only the last copy. Earlier copies exist only as saved records and rows
            ' in the binding source.
            Return mCustomSubEntityItem
        Catch prm As PermissionDeniedException
            ' Permission errors are shown to the user and the function returns Nothing. All other
            ' exceptions are rethrown to the caller.
            MessageBox.Show(prm.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Get contact list associated with a collection of Custom Entities
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            ' Grows by one slot per linked contact. For example, two items with two contacts and
            ' one contact give indices 0 to 2, and a contact linked to several items appears once
            ' per item. If no item has contacts, the array keeps its single initial slot.
            Dim mIdList(0) As Guid
            Dim counter As Integer = 0
            For Each CustomEntityItem As CustomSubEntityGallanex In CustomEntityList
                If Not CustomEntityItem.GetContacts Is Nothing Then
                    For Each ContactItem As Act.Framework.Contacts.Contact In CustomEntityItem.GetContacts
                        ReDim Preserve mIdList(counter)
                        mIdList(counter) = ContactItem.ID
                        counter += 1
                    Next
                End If
            Next
            If Not lReverseLookup Then
                ' Forward mode looks up exactly the collected IDs.
                Dim mList As Act.Framework.Contacts.ContactList = Contacts.GetContactListByIDs(HostFramework, Nothing, mIdList)
                Return mList
            Else
                'reverse the look-up
                Dim mTotalContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts
                ' One slot per contact in the total list. Slots that are never filled are
                ' trimmed before the lookup.
                Dim mExcludeId(mTotalContactList.Count - 1) As Guid
                Dim mExcludeCount As Integer = 0
                'cycle through the global collection to get the contacts not in the filtered collection
                For Each mContact As Contact In mTotalContactList
                    Dim lFound As Boolean = False
                    ' Linear scan of the collected IDs for each contact, so the cost grows with
                    ' total contacts times linked contacts.
                    For Each gId As Guid In mIdList
                        If gId = mContact.ID Then
                            lFound = True
                            Exit For
                        End If
                    Next
                    If Not lFound = True Then
                        'add this id to the exclude list
                        Try
                            ' The array holds one slot per contact in the total list and at most
                            ' one is filled per contact, so this index stays in range.
                            mExcludeId(mExcludeCount) = mContact.ID
                            mExcludeCount += 1
                        Catch ex As Exception
                        End Try
                    End If
                Next
                Dim mReverseList As Act.Framework.Contacts.ContactList
                ' Trims the array to the filled slots; with zero exclusions it becomes an empty
                ' array. For example, 5 contacts in total with 2 linked leave mExcludeCount at 3
                ' and indices 0 to 2.
                ReDim Preserve mExcludeId(mExcludeCount - 1)
                ' Reverse mode fetches through HostFramework.Contacts.GetContactsByID, while
                ' forward mode uses Contacts.GetContactListByIDs.
                mReverseList = HostFramework.Contacts.GetContactsByID(Nothing, mExcludeId)
                Return mReverseList
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Get company list associated with a collection of Custom Entities
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            ' Same ID collection as GetContacts: one slot per linked company across all items,
            ' with repeats kept.
            Dim mIdList(0) As Guid
            Dim counter As Integer = 0
            For Each CustomEntityItem As CustomSubEntityGallanex In CustomEntityList
                If Not CustomEntityItem.GetCompanies Is Nothing Then
                    For Each CompanyItem As Act.Framework.Companies.Company In CustomEntityItem.GetCompanies
                        ReDim Preserve mIdList(counter)
                        mIdList(counter) = CompanyItem.ID
                        counter += 1
                    Next
                End If
            Next
            If Not lReverseLookup Then
                'build company by id list and get company entity list
                Dim mList As Act.Framework.Companies.CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, mIdList)
                Return mList
            Else
                'reverse the look-up
                Dim mTotalCompanyList As Act.Framework.Companies.CompanyList = HostFramework.Companies.GetCompanies
                ' The IDs are copied into an ArrayList so that Contains can test membership.
                ' Contains compares the boxed Guids by value.
                Dim mIdListReverse As New ArrayList
                mIdListReverse.AddRange(mIdList)
                ' Grows by one slot per company that is not linked. When every company is linked,
                ' it keeps its single unfilled initial slot.
                Dim mExcludeId(0) As Guid
                Dim mExcludeCount As Integer = 0
                'cycle through the global collection to get the companies not in the filtered collection
                For Each mCompany As Company In mTotalCompanyList
                    If Not mIdListReverse.Contains(mCompany.ID) Then
                        ReDim Preserve mExcludeId(mExcludeCount)
                        mExcludeId(mExcludeCount) = mCompany.ID
                        mExcludeCount += 1
                    End If
                Next
                Dim mReverseList As Act.Framework.Companies.CompanyList
                ' Both modes resolve the IDs through Companies.GetCompanyListByIDs.
                mReverseList = Companies.GetCompanyListByIDs(HostFramework, Nothing, mExcludeId)
                Return mReverseList
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Get group list associated with a collection of Custom Entities
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            ' Same collection as the other getters, over each item's groups.
            Dim mIdList(0) As Guid
            Dim counter As Integer = 0
            For Each CustomEntityItem As CustomSubEntityGallanex In CustomEntityList
                If Not CustomEntityItem.GetGroups Is Nothing Then
                    For Each GroupItem As Act.Framework.Groups.Group In CustomEntityItem.GetGroups
                        ReDim Preserve mIdList(counter)
                        mIdList(counter) = GroupItem.ID
                        counter += 1
                    Next
                End If
            Next
            If Not lReverseLookup Then
                'build group by id list and get group entity list
                Dim mList As Act.Framework.Groups.GroupList = Groups.GetGroupListByIDs(HostFramework, Nothing, mIdList)
                Return mList
            Else
                'reverse the look-up
                Dim mTotalGroupList As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroups
                Dim mIdListReverse As New ArrayList
                ' Membership is tested against this ArrayList copy of the linked group IDs.
                mIdListReverse.AddRange(mIdList)
                Dim mExcludeId(0) As Guid
                Dim mExcludeCount As Integer = 0
                'cycle through the global collection to get the groups not in the filtered collection
                For Each mGroup As Group In mTotalGroupList
                    If Not mIdListReverse.Contains(mGroup.ID) Then
                        ReDim Preserve mExcludeId(mExcludeCount)
                        mExcludeId(mExcludeCount) = mGroup.ID
                        mExcludeCount += 1
                    End If
                Next
                Dim mReverseList As Act.Framework.Groups.GroupList
                ' Both modes resolve the IDs through Groups.GetGroupListByIDs. In reverse mode the
                ' result is the set of groups not linked to any item.
                mReverseList = Groups.GetGroupListByIDs(HostFramework, Nothing, mExcludeId)
                Return mReverseList
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Get opportunity list associated with a collection of Custom Entities
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex), ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            ' Same collection as the other getters, over each item's opportunities.
            Dim mIdList(0) As Guid
            Dim counter As Integer = 0
            For Each CustomEntityItem As CustomSubEntityGallanex In CustomEntityList
                If Not CustomEntityItem.GetOpportunities Is Nothing Then
                    For Each OpportunityItem As Act.Framework.Opportunities.Opportunity In CustomEntityItem.GetOpportunities
                        ReDim Preserve mIdList(counter)
                        mIdList(counter) = OpportunityItem.ID
                        counter += 1
                    Next
                End If
            Next
            If Not lReverseLookup Then
                'build opportunity by id list and get opportunity entity list
                Dim mList As Act.Framework.Opportunities.OpportunityList = Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, mIdList)
                Return mList
            Else
                'reverse the look-up
                Dim mTotalOpportunityList As Act.Framework.Opportunities.OpportunityList = HostFramework.Opportunities.GetOpportunities
                Dim mIdListReverse As New ArrayList
                ' Membership is tested against this ArrayList copy of the linked opportunity IDs.
                mIdListReverse.AddRange(mIdList)
                Dim mExcludeId(0) As Guid
                Dim mExcludeCount As Integer = 0
                'cycle through the global collection to get the opportunitys not in the filtered collection
                For Each mOpportunity As Opportunity In mTotalOpportunityList
                    If Not mIdListReverse.Contains(mOpportunity.ID) Then
                        ReDim Preserve mExcludeId(mExcludeCount)
                        mExcludeId(mExcludeCount) = mOpportunity.ID
                        mExcludeCount += 1
                    End If
                Next
                Dim mReverseList As Act.Framework.Opportunities.OpportunityList
                ' Both modes resolve the IDs through Opportunities.GetOpportunityListByIDs. In
                ' reverse mode the result is the set of opportunities not linked to any item.
                mReverseList = Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, mExcludeId)
                Return mReverseList
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Add a single contact to this custom entity
    ''' </summary>
    ''' <param name="HostFramework">host framework</param>
    ''' <param name="cCustomSubEntityGallanex">custom entity</param>
    ''' <param name="cContact">contact to be added</param>
    ''' <returns>success Boolean</returns>
    Public Shared Function AddContactToEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean
        Try
            'loads all contacts and adds contact entity
            Dim mContactIdList As New System.Collections.ArrayList
            ' The new contact's ID goes first, followed by every contact already linked. An
            ' already-linked contact is listed twice, since nothing removes the repeat.
            mContactIdList.Add(cContact.ID)
            Dim mContactList As ContactList = cCustomSubEntityGallanex.GetContacts
            ' A Nothing contact list is treated as having no existing contacts.
            If Not mContactList Is Nothing Then
                For Each Contact As Contact In mContactList
                    mContactIdList.Add(Contact.ID)
                Next
            End If
            ' Sized from the count, which is at least 1 because of the new contact.
            Dim mIdList(mContactIdList.Count - 1) As Guid
            Dim cd As Integer = 0
            For Each o As Object In mContactIdList
                ' Each boxed element is converted back to Guid on assignment.
                mIdList(cd) = o
                cd += 1
            Next
            ' Replaces the item's whole contact association with whatever GetContactsByID returns
            ' for these IDs.
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, mIdList))
            ' Returns True on success. Any exception is rethrown, so the function never returns
            ' False.
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


#Region " Delegates "

#End Region

End Class
