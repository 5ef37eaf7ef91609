' Handles the creation and editing of child items of a custom table that are tied to a parent
' record and shown in a grid. SubItemNew saves any unsaved current contact, company or group, then
' builds the contact, company, group and opportunity lists from the configured add modes. If the
' control sits on an activity edit form, it takes those lists from that activity instead. It then
' raises a cancellable EventBeforeNew, creates the item through Classes.CustomSubEntity and raises
' the after events. SubItemEdit finds the grid row's item by its GUID column, wraps
' SubEntityItemEdit between the before and after events, then refreshes the grid and restores the
' row. Both methods share the parent in EntityBindingSource.Current, ChildEntityManager,
' GridEX_CustomTables and the preference objects.
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.User
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Act.FieldsTables
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX

Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

    ''' <summary>
    ''' Returns the new item, or Nothing in several cases: saving the current records fails, the
    ''' user cancels the attached-contact dialog, an EventBeforeNew handler cancels, or an exception
    ''' is thrown. ShowPopupForm is passed to the add call and also decides whether the item is
    ''' updated here.
    ''' </summary>
    Public Function SubItemNew(ShowPopupForm As Boolean) As CustomSubEntityGallanex
        Try
            Try
                ' Unsaved current contact, company or group records are persisted before anything
                ' is attached to them. A failure in this step is logged and ends the creation.
                If HostApplication IsNot Nothing Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                        ' The cast to the concrete type gives access to IsNew, so only records
                        ' that were never saved are updated and existing ones are left alone.
                        If CType(HostApplication.ApplicationState.CurrentContact, Contact).IsNew Then
                            HostApplication.ApplicationState.CurrentContact.Update()
                        End If
                    End If
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                        If CType(HostApplication.ApplicationState.CurrentCompany, Company).IsNew Then
                            HostApplication.ApplicationState.CurrentCompany.Update()
                        End If
                    End If
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                        If CType(HostApplication.ApplicationState.CurrentGroup, Group).IsNew Then
                            HostApplication.ApplicationState.CurrentGroup.Update()
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "SubItemNew:SaveCurrent")
                ' Exit Function here yields Nothing, the function's default return value.
                Exit Function
            End Try
            ' Each list stays Nothing unless a mode below fills it, and it is passed to the add
            ' call as it is.
            Dim mContacts As ContactList = Nothing
            Dim mCompany As CompanyList = Nothing
            Dim mGroup As GroupList = Nothing
            Dim mOpportunity As OpportunityList = Nothing

            ' Without a host application the add modes are skipped and the parent's four attached
            ' lists are copied unchanged.
            If HostApplication IsNot Nothing Then
                Select Case OnNew_Contacts
                    Case ContactAddMode.AttachCurrentContact
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            ' With no current contact, the record returned by GetMyRecord is
                            ' attached instead.
                            mContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        Else
                            mContacts = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord())
                        End If
                    Case ContactAddMode.AttachNoContact
                        If mContacts IsNot Nothing Then
                            mContacts = Nothing
                        End If
                    Case ContactAddMode.AttactParentContacts
                        mContacts = EntityBindingSource.Current.GetContacts(Nothing)
                    Case ContactAddMode.PickfromAllContacts
                        ' This picker call and the next differ only in the second-to-last Boolean,
                        ' False here and True for the company-contacts mode. The extended picker
                        ' is requested when the ExtendedPickerForm preference reads TRUE.
                        mContacts = Classes.CustomSubEntity.GetContactsfromPicker(DirectCast(HostApplication, ActApplication), HostFramework, EntityBindingSource.Current, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), True, False, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Contacts)
                    Case ContactAddMode.PickfromAttactCompanyContacts
                        mContacts = Classes.CustomSubEntity.GetContactsfromPicker(CType(HostApplication, Act.UI.ActApplication), HostFramework, EntityBindingSource.Current, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), True, True, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Contacts)
                    Case ContactAddMode.PickfromContactAttached
                        ' One attached contact is used directly. With any other count, the user
                        ' picks from a dialog and only the first selected entry is attached; with
                        ' none selected, or no contact list on the parent, none is attached.
                        Dim mList As ContactList = EntityBindingSource.Current.GetContacts(Nothing)
                        If mList IsNot Nothing Then
                            If mList.Count = 1 Then
                                mContacts = mList
                            Else
                                Using Sel As New frmSelectAttachedUsers(mList, HostApplication.ApplicationState.CurrentContact)
                                    ' Closing the dialog without OK ends the whole creation with
                                    ' Nothing. OK with no selection instead continues with no
                                    ' contact.
                                    If Sel.ShowDialog <> DialogResult.OK Then Exit Function
                                    If Sel.lbUsers.SelectedItems.Count > 0 Then mContacts = HostFramework.Contacts.GetContactAsContactList(Sel.lbUsers.SelectedItems(0))
                                End Using
                            End If
                        End If
                End Select
                ' Company modes run after contact modes because AttachContactsCompany reads the
                ' mContacts list filled above.
                Select Case OnNew_Company
                    Case CompanyAddMode.AttachCurrentCompany
                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                            mCompany = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                        End If
                    Case CompanyAddMode.AttachContactsCompany
                        If mContacts IsNot Nothing Then
                            If mContacts.Count Then
                                ' Only the first contact's CompanyID is used. With three contacts
                                ' from two companies, only the company of the contact at index 0
                                ' is attached.
                                mCompany = HostFramework.Companies.GetCompanyAsCompanyList(Companies.GetCompanyByGuid(HostFramework, mContacts.Item(0).CompanyID))
                            End If
                        End If
                    Case CompanyAddMode.AttachNoCompany
                        mCompany = Nothing
                    Case CompanyAddMode.AttactParentCompany
                        mCompany = EntityBindingSource.Current.GetCompanies(Nothing)
                    ' The picker receives Nothing for the all-companies mode and the parent record
                    ' for the attached mode; the group and opportunity pickers follow the same
                    ' pattern.
                    Case CompanyAddMode.PickfromAllCompanies
                        mCompany = Classes.CustomSubEntity.GetCompaniesFromPicker(HostFramework, Nothing, "COMPANY")
                    Case CompanyAddMode.PickfromCompanyAttached
                        mCompany = Classes.CustomSubEntity.GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, "COMPANY")
                End Select
                Select Case OnNew_Group
                    Case GroupAddMode.AttachCurrentGroup
                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                            mGroup = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                        End If
                    Case GroupAddMode.AttachNoGroup
                        mGroup = Nothing
                    Case GroupAddMode.AttactParentGroups
                        mGroup = EntityBindingSource.Current.GetGroups(Nothing)
                    ' Only the attached mode passes the parent record, whose groups the picker
                    ' starts with.
                    Case GroupAddMode.PickfromAllGroup
                        mGroup = Classes.CustomSubEntity.GetGroupsFromPicker(HostFramework, Nothing, "GROUP")
                    Case GroupAddMode.PickfromGroupAttached
                        mGroup = Classes.CustomSubEntity.GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, "GROUP")
                End Select
                ' Opportunity modes mirror the group modes: current record, none, the parent's
                ' list, or a picker.
                Select Case OnNew_Opportunity
                    Case OpportunityAddMode.AttachCurrentOpportunity
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            mOpportunity = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
                        End If
                    Case OpportunityAddMode.AttachNoOpportunities
                        mOpportunity = Nothing
                    Case OpportunityAddMode.AttactParentOpportunities
                        mOpportunity = EntityBindingSource.Current.GetOpportunities(Nothing)
                    Case OpportunityAddMode.PickfromAllOpportunity
                        mOpportunity = Classes.CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, Nothing, "OPPORTUNITY")
                    Case OpportunityAddMode.PickfromOpportunitiesAttached
                        mOpportunity = Classes.CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, EntityBindingSource.Current, "OPPORTUNITY")
                End Select
            Else
                mContacts = EntityBindingSource.Current.GetContacts(Nothing)
                mCompany = EntityBindingSource.Current.GetCompanies(Nothing)
                mGroup = EntityBindingSource.Current.GetGroups(Nothing)
                mOpportunity = EntityBindingSource.Current.GetOpportunities(Nothing)
            End If
            ' On an activity edit form, the form's changes are saved first so that its Activity is
            ' current. Every list is then replaced by that activity's attachments. If saving or
            ' reading fails, the error is logged and the lists from the modes above are kept.
            If TypeOf (FindForm()) Is frmSubEntityItemEditGallanexActivities Then
                Try
                    DirectCast(FindForm(), frmSubEntityItemEditGallanexActivities).SaveChanges(True)
                    Dim pActivity As Activity = Nothing
                    pActivity = DirectCast(FindForm(), frmSubEntityItemEditGallanexActivities).Activity
                    If pActivity IsNot Nothing Then
                        ' OnlyAttachContacts is passed through to control which of the activity's
                        ' contacts are returned.
                        mContacts = Activities.GetContacts(HostFramework, pActivity, OnlyAttachContacts)
                        mCompany = Activities.GetCompanies(HostFramework, pActivity)
                        mGroup = Activities.GetGroups(HostFramework, pActivity)
                        mOpportunity = Activities.GetOpportunities(HostFramework, pActivity)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SubItemNew:GetCurrentActivity")
                End Try
            End If
            Dim de As New CustomEntityItemEventArgs("", "", ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
            ' The sender is Nothing and the item and parent arguments are empty strings, because
            ' nothing exists yet. A handler can set Cancel to stop creation.
            RaiseEvent EventBeforeNew(Nothing, de)
            If de.Cancel Then Exit Function
            Dim Custom As CustomSubEntityGallanex = Nothing
            ' mDate is a fixed value, not a time read from the item. EventAfterSave fires whenever
            ' the new item's LastModified differs from it.
            Dim mDate As DateTime = New DateTime(432000000000L)
            ' The layout path joins the shared preference folder, the child entity name, a
            ' backslash and the ListView layout file name. The parent's ID as text and the parent
            ' entity name identify the owner of the new item.
            Custom = Classes.CustomSubEntity.SubEntityItemAddToBindingSource(HostApplication,
                                                                             HostFramework,
                                                                             EntityViewMode.Network,
                                                                             EntityTabMode.SubEditForm,
                                                                             ACTCustomTable,
                                                                             ChildEntityManager,
                                                                             ChildEntityBindingSource,
                                                                             EntityManager,
                                                                             EntityBindingSource.Current,
                                                                             GridEX_CustomTables,
                                                                             mContacts,
                                                                             mCompany,
                                                                             mGroup,
                                                                             mOpportunity,
                                                                             PreferencesEntity,
                                                                             PreferencesNetwork,
                                                                             PreferencesNetwork.PreferenceFolderShared & ChildEntityManager.ManagedEntity.Name & "\" & PreferencesNetwork.CurrentDetailsLayoutFileName(ChildEntityManager.ManagedEntity.Name, EntityTabMode.ListView),
                                                                             EntityBindingSource.Current.ID.ToString,
                                                                             EntityManager.ManagedEntity.Name,
                                                                             Nothing,
                                                                             ShowPopupForm)

            ' The after events get fresh arguments carrying the new item and its parent.
            ' EventAfterEdit is raised even when Custom is Nothing.
            de = New CustomEntityItemEventArgs(Custom, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
            RaiseEvent EventAfterEdit(Custom, de)
            If Custom IsNot Nothing Then
                ' Without the popup, the item is stored here by Update before the LastModified
                ' check, so that check sees the result of this save.
                If Not ShowPopupForm Then Custom.Update()
                If mDate <> Custom.LastModified Then RaiseEvent EventAfterSave(Custom, de)
                ' With the popup form, only the list is refreshed. Without it, the item is saved
                ' above with Update.
                If ShowPopupForm Then
                    RefreshUI(EntityBindingSource)
                End If
                Return Custom
            End If
        Catch ex As Exception
            ' Any exception in creation is logged under this tag and the function falls through to
            ' Return Nothing.
            LogError.Write(ex, "usrGridExControl:Add")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Edits the item behind the current row of mGridEX and raises EventBeforeEdit, EventAfterEdit
    ''' and, when the item's LastModified changed, EventAfterSave.
    ''' </summary>
    Public Sub SubItemEdit(mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' With no selection or no row at the current position, the method ends without raising
            ' any event.
            If mGridEX.SelectedItems.Count = 0 Then Exit Sub
            If mGridEX.GetRow(mGridEX.Row) Is Nothing Then Exit Sub
            ' The column named by RecordGUIDColumnKey holds the record GUID as text. Text that is
            ' not a GUID makes New Guid throw, which the outer Catch logs.
            Dim enEntityItem As CustomSubEntityGallanex = GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
            ' An item that can no longer be found by its GUID ends the edit silently.
            If enEntityItem Is Nothing Then Exit Sub
            Dim de As New CustomEntityItemEventArgs(enEntityItem, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
            Dim index As Integer
            RaiseEvent EventBeforeEdit(enEntityItem, de)
            ' The row position is taken from GridEX_CustomTables before the edit, so it can be
            ' restored after RefreshUI rebuilds the grid.
            index = GridEX_CustomTables.Row
            If de.Cancel Then Exit Sub
            ' The stamp is captured before the edit. A different value afterwards means the edit
            ' saved the item. If the stamp is unchanged, only EventAfterEdit is raised.
            Dim mDate As DateTime = enEntityItem.LastModified
            Dim PreferencesNetworkLocal As Preferences_Impact = Nothing
            PreferencesNetworkLocal = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
            ' Unlike SubItemNew, this call builds the layout path with the ListView tab name as a
            ' literal string and passes True for its Boolean option.
            SubEntityItemEdit(HostApplication,
                              HostFramework,
                              EntityViewMode.Network,
                              EntityTabMode.SubEditForm,
                              enEntityItem,
                              EntityManager,
                              EntityBindingSource.Current,
                              ChildEntityManager.ManagedEntity.Name,
                              ChildEntityManager,
                              ChildEntityBindingSource,
                              GridEX_CustomTables,
                              PreferencesEntity,
                              PreferencesNetwork,
                              True,
                              PreferencesNetwork.PreferenceFolderShared & ChildEntityManager.ManagedEntity.Name & "\" & PreferencesNetwork.CurrentDetailsLayoutFileName(ChildEntityManager.ManagedEntity.Name, "ListView"),
                              Nothing)
            ' The item is read again from the current row so the after events carry its stored
            ' state. If no row is current (-1), the object from before the edit is kept.
            If mGridEX.Row > -1 Then
                enEntityItem = GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
            End If
            de = New CustomEntityItemEventArgs(enEntityItem, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
            RaiseEvent EventAfterEdit(enEntityItem, de)
            If mDate <> enEntityItem.LastModified Then
                RaiseEvent EventAfterSave(enEntityItem, de)
            End If

            FormOpen = True
            RefreshUI(EntityBindingSource)
            ' The saved row is restored only if it is not beyond RowCount. An index of 5 with 3
            ' rows left skips the restore. An index equal to RowCount is still tried, and any
            ' failure on that assignment is ignored by the empty Catch.
            If index > GridEX_CustomTables.RowCount Then Exit Sub
            Try
                GridEX_CustomTables.Row = index
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Errors from lookup, editing or refresh are logged under this tag and the edit ends
            ' without rethrowing.
            LogError.Write(ex, "usrGridExControl:Edit")
        End Try
    End Sub
End Class
End Namespace
