' Duplicates one custom sub-entity record through a WinForms binding source, driven either by a
' prompt dialog with per-entity preference keys or by a plain full copy. With the pattern flag
' set, the dialog must return OK; then each link type (contacts, companies, groups, opportunities)
' is picked by the user, dropped or copied from the master, as preference values decide. After
' that, the flagged fields are copied, the new record is saved, and the children of each flagged
' sub-entity table are cloned and pointed at the new record. Without the flag, every link and
' every writable, non-empty field is copied. Permission errors become a warning box and a Nothing
' result, and other exceptions go to the caller.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework

Partial Public Class CustomSubEntity
    ''' <summary>
    ''' Returns the saved new item, or Nothing when the dialog is not confirmed, no link is left on
    ''' the new item, or permission is denied. PreferencesEntity supplies every duplicate rule read
    ''' below, while PreferencesNetwork supplies only the picker captions and the extended-picker
    ''' switch.
    ''' </summary>
    Public Shared Function SubEntityItemDuplicate(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal MasterSubEntityItem As CustomSubEntityGallanex, ByVal entitybindingsource As BindingSource, _
    ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal PreferencesNetwork As Preferences_Impact, ByVal PreferencesEntity As Preferences_View, ByVal ShowDuplicatePattern As Boolean, ByVal RuntimeMode As Boolean) As CustomSubEntityGallanex

        Try
            If ShowDuplicatePattern = True Then
                ' The Using block disposes the dialog even when the early Return below leaves the
                ' method.
                Using frmDuplicatePrompt As New frmDuplicate(HostApplication, HostFramework, entitymanager, PreferencesEntity)

                ' Any result other than OK, such as Cancel, ends the method before a row is added
                ' to the binding source.
                If frmDuplicatePrompt.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Return Nothing
                End Using
            End If


            ' AddNew adds a pending row to the binding source and casts it to the sub-entity type,
            ' so the source must be bound to that type or the cast throws; the CancelEdit further
            ' down undoes this pending row.
            Dim NewItem As CustomSubEntityGallanex = CType(entitybindingsource.AddNew, CustomSubEntityGallanex)


            'Master duplicate processing
            If ShowDuplicatePattern = True Then

                ' These first reads are replaced in every branch below; the default branches read
                ' the same lists again.
                Dim DuplicateContacts As ContactList = MasterSubEntityItem.GetContacts(Nothing)
                Dim DuplicateCompanies As CompanyList = MasterSubEntityItem.GetCompanies(Nothing)
                Dim DuplicateGroups As GroupList = MasterSubEntityItem.GetGroups(Nothing)
                Dim DuplicateOpportunities As OpportunityList = MasterSubEntityItem.GetOpportunities(Nothing)

                ' The value "SELECTABLE" opens a picker, "NONE" drops this link type, and any
                ' other value, an unset one included, copies the master's links. The same
                ' three-way rule repeats for companies, groups and opportunities.
                Dim ContactSearchFields As String = PreferencesEntity.GetValue("Duplicate Contacts")
                If ContactSearchFields = "SELECTABLE" Then
                    ' The extended picker is used only when the network preference is exactly
                    ' "TRUE"; IIf returns Object, which is converted back to Boolean for the call.
                    DuplicateContacts = GetContactsfromPicker(HostApplication, HostFramework, NewItem, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False))

                ElseIf ContactSearchFields = "NONE" Then
                    DuplicateContacts = Nothing
                Else
                    DuplicateContacts = MasterSubEntityItem.GetContacts(Nothing)
                End If

                Dim CompanySearchFields As String = PreferencesEntity.GetValue("Duplicate Companies")
                If CompanySearchFields = "SELECTABLE" Then
                    DuplicateCompanies = GetCompaniesFromPicker(HostFramework, NewItem, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))
                ElseIf CompanySearchFields = "NONE" Then
                    DuplicateCompanies = Nothing
                Else
                    DuplicateCompanies = MasterSubEntityItem.GetCompanies(Nothing)
                End If

                Dim GroupSearchFields As String = PreferencesEntity.GetValue("Duplicate Groups")
                If GroupSearchFields = "SELECTABLE" Then
                    DuplicateGroups = GetGroupsFromPicker(HostFramework, NewItem, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))
                ElseIf GroupSearchFields = "NONE" Then
                    DuplicateGroups = Nothing
                Else
                    DuplicateGroups = MasterSubEntityItem.GetGroups(Nothing)
                End If

                Dim OpportunitySearchFields As String = PreferencesEntity.GetValue("Duplicate Opportunities")
                If OpportunitySearchFields = "SELECTABLE" Then
                    DuplicateOpportunities = GetOpportunitiesFromPicker(HostFramework, NewItem, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                ElseIf OpportunitySearchFields = "NONE" Then
                    DuplicateOpportunities = Nothing
                Else
                    DuplicateOpportunities = MasterSubEntityItem.GetOpportunities(Nothing)
                End If

                ' A Nothing list leaves the new item's links as they are, so "NONE" means the
                ' links are not copied, not that they are cleared.
                If Not DuplicateContacts Is Nothing Then
                    NewItem.SetContacts(DuplicateContacts)
                End If

                If Not DuplicateCompanies Is Nothing Then
                    NewItem.SetCompanies(DuplicateCompanies)
                End If

                If Not DuplicateGroups Is Nothing Then
                    NewItem.SetGroups(DuplicateGroups)
                End If

                If Not DuplicateOpportunities Is Nothing Then
                    NewItem.SetOpportunities(DuplicateOpportunities)
                End If

                'Process Fields
                If NewItem.GetContacts(Nothing) Is Nothing And NewItem.GetCompanies(Nothing) Is Nothing And NewItem.GetGroups(Nothing) Is Nothing And NewItem.GetOpportunities(Nothing) Is Nothing Then
                    ' This is reached only when all four link reads on the new item return
                    ' Nothing; cancelling the edit removes the pending row, so nothing is saved.
                    MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    entitybindingsource.CancelEdit()
                    Return Nothing
                End If

                ' A field is copied only when it is writable, has an alias, its "Duplicate Field
                ' <alias>" preference is exactly "TRUE", and the master value is not Nothing and
                ' its text is not empty. For example, a field aliased Status is copied only when
                ' "Duplicate Field Status" is "TRUE".
                For Each CustomFieldDescriptor As CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors
                    If CustomFieldDescriptor.IsReadOnly = False Then
                        If Not CustomFieldDescriptor.Alias Is Nothing Then
                            If PreferencesEntity.GetValue("Duplicate Field " & CustomFieldDescriptor.Alias) = "TRUE" Then
                                If Not CustomFieldDescriptor.GetValue(MasterSubEntityItem) Is Nothing Then
                                    If Not CustomFieldDescriptor.GetValue(MasterSubEntityItem).ToString = String.Empty Then
                                        CustomFieldDescriptor.SetValue(NewItem, CustomFieldDescriptor.GetValue(MasterSubEntityItem))
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next


                ' The new item is saved before any child copy, so a failing save leaves no child
                ' pointing at a parent that was never stored.
                NewItem.Update()

                ' Every sub-entity definition in the framework is checked, and its children are
                ' copied only when "Duplicate Table <name>" equals "TRUE".
                Dim subentities As CustomSubEntityDescriptor() = HostFramework.CustomEntities.GetCustomSubEntities()
                'Copy the selected child subentity records
                For Each subentity As CustomSubEntityDescriptor In subentities

                    If PreferencesEntity.GetValue("Duplicate Table " & subentity.Name) = "TRUE" Then

                        Dim ChildSubEntityManager1 As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                        ' A table whose manager comes back as Nothing is skipped without a
                        ' message.
                        ChildSubEntityManager1 = GetEntityManager(HostFramework, subentity.Name)
                        'This is the child subentity
                        If Not ChildSubEntityManager1 Is Nothing Then

                            Dim childmanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = ChildSubEntityManager1

                            'Get all child subentity records
                            'THIS IS THE OLD ENTITY Original

                            Dim subentityitems As CustomEntityList(Of CustomSubEntityGallanex) = GetChildSubEntityList(HostFramework, childmanager, MasterSubEntityItem.ID, Nothing)

                            ' Children are found by the master's ID, and each clone is created by
                            ' the child manager rather than through the binding source.
                            For Each aSubEntityGallanex As CustomSubEntityGallanex In subentityitems
                                Dim NewSubEntityGallanex As CustomSubEntityGallanex = CType(childmanager.CreateEntity, CustomSubEntityGallanex)

                                Dim Contacts As ContactList = aSubEntityGallanex.GetContacts(Nothing)
                                Dim Companies As CompanyList = aSubEntityGallanex.GetCompanies(Nothing)
                                Dim Groups As GroupList = aSubEntityGallanex.GetGroups(Nothing)
                                Dim Opportunities As OpportunityList = aSubEntityGallanex.GetOpportunities(Nothing)


                                ' The parent-level lists only decide which link types are copied;
                                ' the clone gets the child's own links. For example, a contacts
                                ' setting of "NONE" also stops child contacts from being copied.
                                If Not DuplicateContacts Is Nothing Then
                                    NewSubEntityGallanex.SetContacts(Contacts)

                                End If

                                If Not DuplicateCompanies Is Nothing Then
                                    NewSubEntityGallanex.SetCompanies(Companies)
                                End If

                                If Not DuplicateGroups Is Nothing Then
                                    NewSubEntityGallanex.SetGroups(Groups)
                                End If

                                If Not DuplicateOpportunities Is Nothing Then
                                    NewSubEntityGallanex.SetOpportunities(Opportunities)
                                End If


                                ' Child fields are copied with no alias or preference filter:
                                ' every writable field with non-empty text is copied, including
                                ' the parent fields, which are overwritten just below.
                                For Each aCustomFieldDescriptor As CustomEntityFieldDescriptor In childmanager.GetCustomEntityFieldDescriptors

                                    If aCustomFieldDescriptor.IsReadOnly = False Then
                                        If Not aCustomFieldDescriptor.GetValue(aSubEntityGallanex) Is Nothing Then
                                            If Not aCustomFieldDescriptor.GetValue(aSubEntityGallanex).ToString = String.Empty Then
                                                aCustomFieldDescriptor.SetValue(NewSubEntityGallanex, aCustomFieldDescriptor.GetValue(aSubEntityGallanex))
                                            End If
                                        End If
                                    End If


                                Next

                                ' The clone is pointed at the new parent by writing the new item's
                                ' ID as text and the managing entity's name into fields found by
                                ' alias, so the child manager must define both the
                                ' "ParentEntityID" and "ParentEntityName" aliases, because each
                                ' descriptor is used without a Nothing check.
                                Dim ParentEntityIDCustomDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", childmanager)
                                ParentEntityIDCustomDescriptor.SetValue(NewSubEntityGallanex, NewItem.ID.ToString)

                                Dim ParentEntityNameCustomDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", childmanager)
                                ParentEntityNameCustomDescriptor.SetValue(NewSubEntityGallanex, entitymanager.ManagedEntity.Name)

                                ' Each child copy is saved on its own. This happens after the
                                ' new parent is saved.
                                NewSubEntityGallanex.Update()
                            Next
                        Else

                        End If

                    End If
                Next

            Else

                ' Without the pattern flag there is no preference lookup and no picker: each link
                ' list on the master that is not Nothing is copied as it is, and no rule requires
                ' at least one link.
                Dim DuplicateContacts As ContactList = MasterSubEntityItem.GetContacts(Nothing)
                Dim DuplicateCompanies As CompanyList = MasterSubEntityItem.GetCompanies(Nothing)
                Dim DuplicateGroups As GroupList = MasterSubEntityItem.GetGroups(Nothing)
                Dim DuplicateOpportunities As OpportunityList = MasterSubEntityItem.GetOpportunities(Nothing)

                If Not DuplicateContacts Is Nothing Then
                    NewItem.SetContacts(DuplicateContacts)
                End If

                If Not DuplicateCompanies Is Nothing Then
                    NewItem.SetCompanies(DuplicateCompanies)
                End If

                If Not DuplicateGroups Is Nothing Then
                    NewItem.SetGroups(DuplicateGroups)
                End If

                If Not DuplicateOpportunities Is Nothing Then
                    NewItem.SetOpportunities(DuplicateOpportunities)
                End If

                'Process fields
                For Each CustomFieldDescriptor As CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors

                    ' Every writable field with a non-empty value is copied, without the alias or
                    ' preference filter of the pattern path, and child tables are not copied in
                    ' this path.
                    If CustomFieldDescriptor.IsReadOnly = False Then
                        If Not CustomFieldDescriptor.GetValue(MasterSubEntityItem) Is Nothing Then
                            If Not CustomFieldDescriptor.GetValue(MasterSubEntityItem).ToString = String.Empty Then
                                CustomFieldDescriptor.SetValue(NewItem, CustomFieldDescriptor.GetValue(MasterSubEntityItem))
                            End If
                        End If
                    End If


                Next

            End If

            ' Saves the new item in both paths; in the pattern path this is a second save, made
            ' after the child copies were written.
            NewItem.Update()

            Return NewItem


        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission denial is shown as a warning, and control then falls through to the
            ' final Return Nothing.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ' Any other exception is passed on to the caller.
            Throw ex
        End Try
        Return Nothing
    End Function

End Class
