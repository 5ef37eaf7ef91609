' Adds, deletes and duplicates custom sub-entity rows held in a WinForms BindingSource. Each new
' row is linked to contacts, companies, groups or opportunities, chosen by preference strings, by
' a picker or from the host application's current record. Adding creates the row with AddNew, sets
' its links, passes it to SubEntityItemAddDefaultValues, and may then open an edit form, either
' modal or not, before Update saves it. Duplicating copies links and fields from a master row,
' either all of them or only those the view preferences name, and can also copy the master's child
' sub-entity rows and point them at the new parent. All three methods show a
' PermissionDeniedException in a message box instead of passing it on.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports DevExpress.XtraBars
Imports System.Resources
Imports DevExpress.XtraEditors
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Components
Imports DevExpress.XtraDialogs

Partial Public Class CustomSubEntity

#Region " Gallanex Functions "

    ''' <summary>
    ''' Creates a new row in entitybindingsource and returns it when it is kept. It returns Nothing
    ''' when a picker or the edit dialog is cancelled, when the form opens non-modally, or when an
    ''' error occurs. frmSubEntityItemEditGallanex is ByRef, so a form built here goes back to the
    ''' caller and is reused on the next call instead of being built again.
    ''' </summary>
    Public Shared Function SubEntityItemAddToBindingSource(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal entityname As String, ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource, ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal parententityitem As CustomSubEntityGallanex, ByVal cGridex As Janus.Windows.GridEX.GridEX, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cCompanyList As Act.Framework.Companies.CompanyList, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal prefsEntityView As Gallanex.Common.Classes.Preferences_View, ByVal prefsNetwork As Preferences_Impact, ByVal CurrentLayoutFileName As String, ByVal sParentEntityIDString As String, ByVal sParentEntityNameString As String, ByRef frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex, ByVal ShowPopupForm As Boolean) As CustomSubEntityGallanex

        ' Declared outside the Try so the generic Catch can tell whether a row was already added
        ' and cancel it.
        Dim cSubEntityItem As CustomSubEntityGallanex = Nothing
        Try

            ' Crate a new SubEntityItem and add it to the Binidng source.
            cSubEntityItem = entitybindingsource.AddNew


            ' Preference keys are built from the entity name. For entityname "Orders", the switch
            ' is "Orders.needtoAsk", the link kind is "Orders.needtoAsk:type" and the picker
            ' switch is "Orders.needtoAsk:current". Each must equal the exact text compared here.
            If prefsNetwork.GetValue(entityname & ".needtoAsk") = "TRUE" Then
                ' Only CONTACT, COMPANY, GROUP and OPPORTUNITY attach links. Any other type value
                ' leaves the row without links and goes straight on to
                ' SubEntityItemAddDefaultValues with Nothing for all four lists.
                If prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "CONTACT" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        ' When ":current" is TRUE the user picks contacts. The ExtendedPickerForm
                        ' preference becomes the Boolean passed to GetContactsfromPicker, and the
                        ' call runs in NewEntityItem mode.
                        cContactList = GetContactsfromPicker(HostApplication, HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(prefsNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False, GallanexEnumorators.ApplicationMode.NewEntityItem)
                        ' A picker result of Nothing cancels the new item and ends the add,
                        ' and the caller gets Nothing.
                        If cContactList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                        cSubEntityItem.SetContacts(cContactList)
                    Else
                        ' Otherwise the host application's current contact is linked directly as a
                        ' one-item list, and no picker is shown.
                        cSubEntityItem.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "COMPANY" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        ' Same pattern as contacts: ":current" TRUE always opens the company
                        ' picker, and a result of Nothing cancels the row.
                        cCompanyList = GetCompaniesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                        If cCompanyList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                        cSubEntityItem.SetCompanies(cCompanyList)
                    Else
                        ' For companies, groups and opportunities, the current record is used only
                        ' when the host application has one. With none selected, the code falls
                        ' back to the same picker as the TRUE case, with the same cancel rule.
                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                            cSubEntityItem.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                        Else
                            cCompanyList = GetCompaniesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                            If cCompanyList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                            cSubEntityItem.SetCompanies(cCompanyList)
                        End If
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "GROUP" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        ' The group branch has the same shape as the company branch, using the
                        ' group picker and the host's current group.
                        cGroupList = GetGroupsFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                        If cGroupList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                        cSubEntityItem.SetGroups(cGroupList)
                    Else
                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                            cSubEntityItem.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                        Else
                            cGroupList = GetGroupsFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                            If cGroupList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                            cSubEntityItem.SetGroups(cGroupList)
                        End If
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "OPPORTUNITY" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        ' The opportunity branch has the same shape again, using the opportunity
                        ' picker and the host's current opportunity.
                        cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        If cOpportunityList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                        cSubEntityItem.SetOpportunities(cOpportunityList)
                    Else
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            cSubEntityItem.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
                        Else
                            cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                            If cOpportunityList Is Nothing Then entitybindingsource.CancelEdit() : Return Nothing
                            cSubEntityItem.SetOpportunities(cOpportunityList)
                        End If
                    End If
                End If

                ' On this path the four lists go in as Nothing. The links are already set on the
                ' row, and the local list variables, which the pickers may have replaced, are not
                ' forwarded.
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, Nothing, Nothing, Nothing, Nothing, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, cSubEntityItem)


            Else

                ' Without the ask preference, the lists supplied by the caller are forwarded
                ' unchanged to SubEntityItemAddDefaultValues.
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, cContactList, cCompanyList, cGroupList, cOpportunityList, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, cSubEntityItem)

            End If


            ' With ShowPopupForm False, the row is returned as it stands. This method makes no
            ' Update or EndEdit call for it.
            If ShowPopupForm = True Then

                ' OK now show the customization form
                If frmSubEntityItemEditGallanex Is Nothing Then

                    ' The form is built only once, with this call's row, binding source, managers,
                    ' grid and preferences. A form passed in from an earlier call keeps that
                    ' call's constructor arguments and gets the new row only through ShowEntity or
                    ' ShowEntityDialog below.
                    frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, cSubEntityItem, parententitymanager, parententityitem, cGridex, prefsEntityView, prefsNetwork, CurrentLayoutFileName)

                End If


                ' Makes the form resizable and scrollable with a control box, whether it was built
                ' here or passed in.
                If frmSubEntityItemEditGallanex IsNot Nothing Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                    frmSubEntityItemEditGallanex.AutoScroll = True
                    frmSubEntityItemEditGallanex.ControlBox = True
                End If


                If frmSubEntityItemEditGallanex IsNot Nothing Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                    frmSubEntityItemEditGallanex.AutoScroll = True
                    frmSubEntityItemEditGallanex.ControlBox = True
                End If

                ' Show form enable
                Dim EnableShowForm As Boolean = True

                ' When the network preference "SubEntity.DetailsView.EditMode" is MULTIPLE, the
                ' form opens non-modally. Any other value gives the modal dialog.
                If prefsNetwork.GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
                    EnableShowForm = False
                End If


                If EnableShowForm = False Then

                    frmSubEntityItemEditGallanex.MinimizeBox = True
                    frmSubEntityItemEditGallanex.ShowInTaskbar = True
                    ' On the non-modal path the form gets a taskbar button and a minimize box. The
                    ' method returns Nothing at once even though the row was added, and nothing in
                    ' this method saves or cancels the row afterwards.
                    frmSubEntityItemEditGallanex.ShowEntity(cSubEntityItem, entitybindingsource.DataSource)
                    Return Nothing

                Else

                    ' Only OK saves the item. Any other result returns Nothing without calling
                    ' Update, and cancels the item unless it was saved in the form.
                    Dim resultDialog As DialogResult = frmSubEntityItemEditGallanex.ShowEntityDialog(cSubEntityItem, entitybindingsource.DataSource)
                    If resultDialog = DialogResult.OK Then
                        cSubEntityItem.Update()
                        Return cSubEntityItem
                    Else
                        If cSubEntityItem.IsNew Then entitybindingsource.CancelEdit()
                        Return Nothing
                    End If

                End If


            Else

                Return cSubEntityItem

            End If

        Catch ex As PermissionDeniedException
            ' A permission error is shown to the user and falls through to the Return Nothing
            ' after the Try.
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            ' Other errors are logged and not rethrown, so the caller sees Nothing; an unsaved
            ' new item is cancelled.
            LogError.Write(ex, "SubEntityItemAddToBindingSource")
            If cSubEntityItem IsNot Nothing AndAlso cSubEntityItem.IsNew Then entitybindingsource.CancelEdit()
            Return Nothing
        End Try
        ' Reached only after a PermissionDeniedException. Every other path returns inside the Try
        ' or inside the generic Catch.
        Return Nothing

    End Function

    ''' <summary>
    ''' Removes the row from the binding source and returns True. A PermissionDeniedException is
    ''' shown in a message box and yields False. Any other exception is thrown on to the caller.
    ''' </summary>
    Public Shared Function SubEntityItemDelete(ByVal cEntityBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex) As Boolean
        Try
            'remove from collection
            cEntityBindingSource.Remove(cSubEntityItem)
            Return True
        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Throw ex

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds a copy of MasterSubEntityItem through entitybindingsource and returns it. It returns
    ''' Nothing when the copy would have no links or when a permission error occurs.
    ''' ShowDuplicatePattern chooses between a preference-driven copy (links per kind, chosen
    ''' fields, optional child tables) and a full copy of every link and writable field. RuntimeMode
    ''' is not read here, and although every argument is ByRef, none is reassigned.
    ''' </summary>
    Public Shared Function SubEntityItemDuplicate(ByRef HostFramework As Act.Framework.ActFramework, ByRef MasterSubEntityItem As CustomSubEntityGallanex, ByRef entitybindingsource As BindingSource, ByRef entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByRef PreferencesNetwork As Preferences_Impact, ByRef PreferencesEntity As Preferences_View, ByRef ShowDuplicatePattern As Boolean, ByRef RuntimeMode As Boolean) As CustomSubEntityGallanex
        Try

            ' The loop below runs DuplicateNumber times. With the fixed value 1 it makes exactly
            ' one copy, and only the last copy is raised in EventAfterDuplicate and returned.
            Dim DuplicateNumber As Integer = 1
            ' The wait cursor is set back to Default at the no-links refusal and just before the
            ' normal return.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim DuplicateItem As CustomSubEntityGallanex = Nothing

#Region "Code"

            ' Duplicate Item

            For DuplicateIncrement As Integer = 1 To DuplicateNumber

                ' The copy is created through the binding source. The master is only read from in
                ' this method, never written.
                DuplicateItem = entitybindingsource.AddNew()

                ' Verify if pattern should be apply
                If ShowDuplicatePattern = True Then

                    ' Duplicate overwritting the preferences parameters

                    ' Build New Contacts List if setup in the Prefences
                    Dim contactfinder As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria(0) {}
                    ' Contacts are read from the master sorted by TBL_CONTACT.LASTNAME in
                    ' ascending order. The other three lists are read with Nothing as sort
                    ' criteria.
                    contactfinder(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), System.ComponentModel.ListSortDirection.Ascending)

                    ' Contact
                    Dim cContactListDuplicate As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts(contactfinder)
                    ' Company
                    Dim cCompanyListDuplicate As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies(Nothing)
                    ' Group
                    Dim cGroupListDuplicate As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups(Nothing)
                    'Opps
                    Dim cOpportunityListDuplicate As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities(Nothing)

                    ' Each link kind follows a view preference: SELECTABLE, NONE, or any other
                    ' value. For contacts, SELECTABLE opens no picker and keeps the sorted master
                    ' list read above, so it gives the same result as the default case.
                    Select Case PreferencesEntity.GetValue("Duplicate Contacts")

                        Case "SELECTABLE"

                        Case "NONE"

                            ' Nothing means the kind is not attached to the copy. Further down it
                            ' also keeps that kind off every copied child row.
                            cContactListDuplicate = Nothing

                        Case Else
                            ' used the existing one

                            cContactListDuplicate = MasterSubEntityItem.GetContacts(contactfinder)

                    End Select


                    ' Build New Companies List if setup in the Prefences

                    Select Case PreferencesEntity.GetValue("Duplicate Companies")

                        ' For companies, groups and opportunities, SELECTABLE opens a picker with
                        ' DuplicateItem as context. A picker result of Nothing is then treated
                        ' like NONE, not as a cancel of the whole duplicate.
                        Case "SELECTABLE"

                            cCompanyListDuplicate = GetCompaniesFromPicker(HostFramework, DuplicateItem, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))

                        Case "NONE"

                            cCompanyListDuplicate = Nothing

                        ' Any value other than SELECTABLE or NONE copies the master's companies
                        ' unchanged.
                        Case Else
                            ' used the existing one

                            cCompanyListDuplicate = MasterSubEntityItem.GetCompanies(Nothing)


                    End Select

                    Select Case PreferencesEntity.GetValue("Duplicate Groups")

                        Case "SELECTABLE"
                            cGroupListDuplicate = GetGroupsFromPicker(HostFramework, DuplicateItem, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))

                        Case "NONE"

                            cGroupListDuplicate = Nothing

                        Case Else

                            cGroupListDuplicate = MasterSubEntityItem.GetGroups(Nothing)


                    End Select

                    ' Build New Opportunities List if setup in the Prefences
                    Select Case PreferencesEntity.GetValue("Duplicate Opportunities")

                        Case "SELECTABLE"
                            cOpportunityListDuplicate = GetOpportunitiesFromPicker(HostFramework, DuplicateItem, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))

                        Case "NONE"

                            cOpportunityListDuplicate = Nothing

                        Case Else
                            ' used the existing one
                            cOpportunityListDuplicate = MasterSubEntityItem.GetOpportunities(Nothing)

                    End Select


                    ' Attach the Dependencies

                    If Not cContactListDuplicate Is Nothing Then
                        DuplicateItem.SetContacts(cContactListDuplicate)
                    End If

                    If Not cCompanyListDuplicate Is Nothing Then
                        DuplicateItem.SetCompanies(cCompanyListDuplicate)
                    End If

                    If Not cGroupListDuplicate Is Nothing Then
                        DuplicateItem.SetGroups(cGroupListDuplicate)
                    End If

                    If Not cOpportunityListDuplicate Is Nothing Then
                        DuplicateItem.SetOpportunities(cOpportunityListDuplicate)
                    End If

                    ' A copy with no link of any kind is refused and cancelled. Returning here skips
                    ' any remaining passes and the EventAfterDuplicate event.
                    If DuplicateItem.GetContacts(Nothing) Is Nothing And DuplicateItem.GetCompanies(Nothing) Is Nothing And DuplicateItem.GetGroups(Nothing) Is Nothing And DuplicateItem.GetOpportunities(Nothing) Is Nothing Then
                        MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' CancelEdit drops the pending row that AddNew created, so the refused
                        ' copy does not stay in the list.
                        entitybindingsource.CancelEdit()
                        Windows.Forms.Cursor.Current = Cursors.Default
                        Return Nothing
                    End If

                    ' Field Duplication
                    ' We need to duplicate the fields !

                    Dim myFields() As CustomEntityFieldDescriptor = entitymanager.GetCustomEntityFieldDescriptors()
                    Dim myfield As CustomEntityFieldDescriptor

                    For Each myfield In myFields

                        ' Verify it's not a system or a readonly field
                        If myfield.IsReadOnly = False Then

                            ' Only writable fields that have an Alias are considered. Each is
                            ' copied only when the view preference "Duplicate Field " plus the
                            ' alias is TRUE; for example, alias Budget gives the key "Duplicate
                            ' Field Budget".
                            If Not myfield.Alias Is Nothing Then

                                If PreferencesEntity.GetValue("Duplicate Field " & myfield.Alias) = "TRUE" Then

                                    ' Master values that are Nothing, or whose ToString is empty,
                                    ' are skipped, so the copy keeps the value it was created
                                    ' with.
                                    If Not myfield.GetValue(MasterSubEntityItem) Is Nothing Then
                                        If myfield.GetValue(MasterSubEntityItem).ToString <> String.Empty Then
                                            ' everything is ok apart not copy the system fields
                                            myfield.SetValue(DuplicateItem, myfield.GetValue(MasterSubEntityItem))
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    Next

                    ' The copy is saved before its children, so a failing save leaves no child
                    ' pointing at a parent that was never stored.
                    DuplicateItem.Update()

                    ' copy custom fields from child custom entities

                    Dim customsubents() As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities()
                    Dim customsubent As CustomEntityDescriptor


                    ' Every custom sub-entity type in the framework is checked. A type is copied
                    ' only when "Duplicate Table " plus its Name is TRUE; its rows are then
                    ' fetched with GetChildSubEntityList using the master's ID.
                    For Each customsubent In customsubents

                        If PreferencesEntity.GetValue("Duplicate Table " & customsubent.Name) = "TRUE" Then

                            Dim childEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                            childEntityManager = GetEntityManager(HostFramework, customsubent.Name)


                            ' A type for which GetEntityManager returns Nothing is skipped.
                            If Not childEntityManager Is Nothing Then

                                Dim ChildSubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = GetChildSubEntityList(HostFramework, childEntityManager, MasterSubEntityItem.ID, Nothing)

                                For Each childSubEntityitem As CustomSubEntityGallanex In ChildSubEntityList

                                    Dim childsubEntityDuplicatedItem As CustomSubEntityGallanex
                                    ' Child copies are created through their own manager, not
                                    ' through entitybindingsource, so they are not added to that
                                    ' binding source.
                                    childsubEntityDuplicatedItem = childEntityManager.CreateEntity()

                                    ' assign dependencies relationship of the sub entity.
                                    Dim cChildContactList As Act.Framework.Contacts.ContactList = childSubEntityitem.GetContacts(Nothing)
                                    Dim cChildCompanyList As Act.Framework.Companies.CompanyList = childSubEntityitem.GetCompanies(Nothing)
                                    Dim cChildGroupList As Act.Framework.Groups.GroupList = childSubEntityitem.GetGroups(Nothing)
                                    Dim cChildOpportunityList As Act.Framework.Opportunities.OpportunityList = childSubEntityitem.GetOpportunities(Nothing)

                                    ' Child copies take the child's own links, not the parent's.
                                    ' This happens only for kinds whose parent-level list is not
                                    ' Nothing, so NONE or a cancelled picker on the parent leaves
                                    ' that kind off every child copy.
                                    If Not cContactListDuplicate Is Nothing Then
                                        childsubEntityDuplicatedItem.SetContacts(cChildContactList)
                                    End If

                                    If Not cCompanyListDuplicate Is Nothing Then
                                        childsubEntityDuplicatedItem.SetCompanies(cChildCompanyList)
                                    End If

                                    If Not cGroupListDuplicate Is Nothing Then
                                        childsubEntityDuplicatedItem.SetGroups(cChildGroupList)
                                    End If

                                    If Not cOpportunityListDuplicate Is Nothing Then
                                        childsubEntityDuplicatedItem.SetOpportunities(cChildOpportunityList)
                                    End If

                                    Dim myChildFields() As CustomEntityFieldDescriptor = childEntityManager.GetCustomEntityFieldDescriptors()
                                    Dim mychildfield As CustomEntityFieldDescriptor

                                    For Each mychildfield In myChildFields

                                        ' Verify it's not a system or a readonly field
                                        If mychildfield.IsReadOnly = False Then

                                            If Not mychildfield.GetValue(childSubEntityitem) Is Nothing Then
                                                If mychildfield.GetValue(childSubEntityitem).ToString <> String.Empty Then

                                                End If
                                            End If

                                        End If
                                    Next

                                    ' The child copy is tied to the new parent, not to the master.
                                    ' DuplicateItem.ID is written as a string into ParentEntityID,
                                    ' and the managed entity's Name into ParentEntityName.
                                    Dim ParentEntityIdCustomEntityFieldDescriptorNew As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", childEntityManager)
                                    ParentEntityIdCustomEntityFieldDescriptorNew.SetValue(childsubEntityDuplicatedItem, DuplicateItem.ID.ToString())
                                    Dim ParentEntityNameCustomEntityFieldDescriptorNew As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", childEntityManager)
                                    ParentEntityNameCustomEntityFieldDescriptorNew.SetValue(childsubEntityDuplicatedItem, entitymanager.ManagedEntity.Name)

                                    ' Each child copy is saved here, after the parent copy was
                                    ' saved above.
                                    childsubEntityDuplicatedItem.Update()

                                Next

                            End If

                        End If

                    Next

                Else

                    ' So here we add an entire copy of customentity
                    ' We need to duplicate the dependancies

                    Dim cContactListDuplicate As Act.Framework.Contacts.ContactList = Nothing
                    ' Without the pattern, every link kind the master has is copied as is. There
                    ' is no no-link check, and child tables are not copied.
                    Dim cCompanyListDuplicate As Act.Framework.Companies.CompanyList = Nothing
                    Dim cGroupListDuplicate As Act.Framework.Groups.GroupList = Nothing
                    Dim cOpportunityListDuplicate As Act.Framework.Opportunities.OpportunityList = Nothing

                    ' assign dependancies relationship of the sub entity.
                    cContactListDuplicate = MasterSubEntityItem.GetContacts(Nothing)
                    cCompanyListDuplicate = MasterSubEntityItem.GetCompanies(Nothing)
                    cGroupListDuplicate = MasterSubEntityItem.GetGroups(Nothing)
                    cOpportunityListDuplicate = MasterSubEntityItem.GetOpportunities(Nothing)

                    ' Attach the Dependancies

                    If Not cContactListDuplicate Is Nothing Then
                        DuplicateItem.SetContacts(cContactListDuplicate)
                    End If
                    If Not cCompanyListDuplicate Is Nothing Then
                        DuplicateItem.SetCompanies(cCompanyListDuplicate)
                    End If
                    If Not cGroupListDuplicate Is Nothing Then
                        DuplicateItem.SetGroups(cGroupListDuplicate)
                    End If
                    If Not cOpportunityListDuplicate Is Nothing Then
                        DuplicateItem.SetOpportunities(cOpportunityListDuplicate)
                    End If

                    Dim myFields() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = entitymanager.GetCustomEntityFieldDescriptors()
                    Dim myfield As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    For Each myfield In myFields

                        ' Every writable field with a value that is not Nothing is copied, with no
                        ' alias or preference check. Unlike the pattern branch, empty strings are
                        ' copied too.
                        If myfield.IsReadOnly = False Then
                            ' Verify if value exists for performance reason
                            If Not myfield.GetValue(MasterSubEntityItem) Is Nothing Then
                                myfield.SetValue(DuplicateItem, myfield.GetValue(MasterSubEntityItem))
                            End If
                        End If
                    Next
                End If

                ' Save it
                DuplicateItem.Update()

            Next


            ' Launch Event After Duplicate
            Dim args As New CustomEntityItemEventArgs(DuplicateItem, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, Nothing, PreferencesEntity)

            ' In the pattern branch the copy has been saved twice by now: once before its children
            ' and again by the Update at the end of the loop. The event receives the last copy as
            ' sender and in its args, together with the entity name, manager, binding source and
            ' view preferences. It is not raised on the refusal path.
            RaiseEvent EventAfterDuplicate(DuplicateItem, args)
#End Region

            Windows.Forms.Cursor.Current = Cursors.Default

            Return DuplicateItem

        Catch ex As PermissionDeniedException
            ' A permission error is shown and the method returns Nothing. Any other exception goes
            ' to the caller, possibly after the copy or its child copies were already saved.
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

#End Region

End Class
