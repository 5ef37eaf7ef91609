' Adds, edits, detaches and deletes child custom-table records linked to the parent record at
' EntityBindingSource.Current, working on the rows of a Janus GridEX. Records are found by reading
' a GUID from the RecordGUIDColumnKey column of a grid row and looking it up through
' ChildEntityManager. Adding and editing follow the same sequence: raise a cancellable
' before-event, run the shared add or edit routine, raise EventAfterEdit, raise EventAfterSave
' only when LastModified has changed, then call RefreshUI. Removing clears the parent link fields
' and keeps the record, while deleting destroys it and raises before- and after-delete events for
' each record.
#Region " Imports "

Imports Act.UI
Imports Act.UI.FastForm
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Views.SubItems
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports Janus.Windows
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

#End Region 'Imports 

Namespace CustomControls

#Region " MainClass "

Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Sub Item "

    ''' <summary>
    ''' Order matters here: new current records are saved first, then the contact, company, group
    ''' and opportunity lists are built, then the activity form may replace them, and only then is
    ''' EventBeforeNew raised and the record created. Any error not handled inside is logged under
    ''' the "usrGridExControl:Add" tag.
    ''' </summary>
    Public Sub SubItemNew()

        Try
            ' New, unsaved current records are saved before their lists are built for the new
            ' entry. A failure here is logged and ends the add.
            Try
                ' Nothing is saved unless a host application is present. Contact, company and
                ' group are each checked on their own, and the current opportunity is never saved
                ' here. A current record that is not a MutableEntity fails the cast and ends up in
                ' the catch below.
                If HostApplication IsNot Nothing Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                        If CType(HostApplication.ApplicationState.CurrentContact, MutableEntity).IsNew Then
                            CType(HostApplication.ApplicationState.CurrentContact, MutableEntity).Update()
                        End If
                    End If
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                        If CType(HostApplication.ApplicationState.CurrentCompany, MutableEntity).IsNew Then
                            CType(HostApplication.ApplicationState.CurrentCompany, MutableEntity).Update()
                        End If
                    End If
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                        If CType(HostApplication.ApplicationState.CurrentGroup, MutableEntity).IsNew Then
                            CType(HostApplication.ApplicationState.CurrentGroup, MutableEntity).Update()
                        End If
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "SubItemNew:SaveCurrent")
                Exit Sub
            End Try

            ' Any list still Nothing when the record is created is passed on as Nothing, which
            ' means no link of that kind.
            Dim mContactList As ContactList = Nothing
            Dim mCompanyList As CompanyList = Nothing
            Dim mGroupList As GroupList = Nothing
            Dim mOpportunityList As OpportunityList = Nothing
            ' The links come from one of three sources: the application's current records (when
            ' ACTUseCurrentContacGroupCompany is set), the parent record's own links (when it is
            ' not), or the parent's links with no dialog at all (when there is no host
            ' application).
            If HostApplication IsNot Nothing Then
                If ACTUseCurrentContacGroupCompany Then
                    ' With exactly one contact on the parent, that contact is used as is. With any
                    ' other count, including zero, the user picks one, and only the first selected
                    ' contact is linked; with none selected, no contact is linked. Cancelling the
                    ' dialog ends the add before any event is raised.
                    If ACTVerifyContactWhenAdding Then
                        ' If the parent returns no contact list, mContactList stays Nothing and no
                        ' contact is linked.
                        Dim mTempContactList As ContactList = EntityBindingSource.Current.GetContacts
                        If mTempContactList IsNot Nothing Then
                            If mTempContactList.Count = 1 Then
                                mContactList = mTempContactList
                            Else
                                Using mfrmSelectUsers As New frmSelectAttachedUsers(mTempContactList, HostApplication.ApplicationState.CurrentContact)
                                    If mfrmSelectUsers.ShowDialog <> DialogResult.OK Then
                                        Exit Sub
                                    End If
                                    If mfrmSelectUsers.lbUsers.SelectedItems.Count > 0 Then
                                        mContactList = Me.HostFramework.Contacts.GetContactAsContactList(CType(mfrmSelectUsers.lbUsers.SelectedItems(0), Contact))
                                    End If
                                End Using
                            End If
                        End If
                    Else
                        ' Without verification, the current contact is used, falling back to the
                        ' user's own record from GetMyRecord when no contact is current.
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            mContactList = Me.HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        Else
                            mContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord)
                        End If
                    End If
                    ' In this branch company, group and opportunity come only from application
                    ' state, so each stays Nothing when nothing of that kind is current, even if
                    ' the parent has such links.
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                        mCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                    End If
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                        mGroupList = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                    End If
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                        mOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
                    End If
                Else
                    ' The contact check works the same as in the branch above, but here companies,
                    ' groups and opportunities are taken from the parent record instead of from
                    ' application state.
                    If ACTVerifyContactWhenAdding Then
                        Dim mTempContactList As ContactList = EntityBindingSource.Current.GetContacts
                        If mTempContactList IsNot Nothing Then
                            If mTempContactList.Count = 1 Then
                                mContactList = mTempContactList
                            Else
                                Dim lb1 As String = ""
                                Using mfrmSelectUsers As New frmSelectAttachedUsers(mTempContactList, HostApplication.ApplicationState.CurrentContact)
                                    If mfrmSelectUsers.ShowDialog <> DialogResult.OK Then
                                        Exit Sub
                                    End If
                                    If mfrmSelectUsers.lbUsers.SelectedItems.Count > 0 Then
                                        mContactList = Me.HostFramework.Contacts.GetContactAsContactList(CType(mfrmSelectUsers.lbUsers.SelectedItems(0), Contact))
                                    End If
                                End Using
                            End If
                        End If
                    Else
                        ' Without verification, every contact linked to the parent is passed, not
                        ' just one.
                        mContactList = EntityBindingSource.Current.GetContacts
                    End If
                    mCompanyList = EntityBindingSource.Current.GetCompanies
                    mGroupList = EntityBindingSource.Current.GetGroups
                    mOpportunityList = EntityBindingSource.Current.GetOpportunities
                End If
            Else
                ' With no host application, the parent record's own links are used as they are and
                ' no dialog can appear.
                mContactList = EntityBindingSource.Current.GetContacts
                mCompanyList = EntityBindingSource.Current.GetCompanies
                mGroupList = EntityBindingSource.Current.GetGroups
                mOpportunityList = EntityBindingSource.Current.GetOpportunities
            End If
            ' Inside the activity edit form, the activity is saved first, and its links then
            ' replace all four lists built above. If the form has no activity, the earlier lists
            ' are kept. If an error occurs partway through, it is logged and the add goes on with
            ' the lists as they stood at that point.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                Try
                    CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).SaveChanges(True)


                    Dim mActivity As Act.Framework.Activities.Activity = Nothing
                    mActivity = CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity
                    If mActivity IsNot Nothing Then
                        mContactList = Activities.GetContacts(Me.HostFramework, mActivity, OnlyAttachContacts)
                        mCompanyList = Activities.GetCompanies(Me.HostFramework, mActivity)
                        mGroupList = Activities.GetGroups(Me.HostFramework, mActivity)
                        mOpportunityList = Activities.GetOpportunities(Me.HostFramework, mActivity)

                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SubItemNew:GetCurrentActivity")
                End Try
            End If

            ' These first event arguments carry no sub-entity and no parent. A handler that sets
            ' Cancel stops the add before anything is created.
            Dim mCustomEntityItemEventArgs As New CustomEntityItemEventArgs(Nothing, Nothing, EntityName, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)

            RaiseEvent EventBeforeNew(Nothing, mCustomEntityItemEventArgs)
            If mCustomEntityItemEventArgs.Cancel Then Exit Sub

            Dim mCustomSubEntity As CustomSubEntityGallanex = Nothing

            ' This Date literal with only a time has the default date part, so it acts as a marker
            ' that a saved record's LastModified is not expected to match. EventAfterSave
            ' therefore fires when the returned record's timestamp differs from it.
            Dim lastModified As Date = #12:00:00 PM#


            ' The parent record, its ID as a string, and its entity name tie the new child to the
            ' parent. The layout path is the shared preference folder joined directly with the
            ' child entity's detail layout file name. A Nothing result skips EventAfterSave and
            ' the refresh, but EventAfterEdit below is still raised.
            mCustomSubEntity = CustomSubEntity.SubEntityItemAddToBindingSource(Nothing, HostFramework, EntityViewMode.Standard, EntityTabMode.Tab, ACTCustomTable, ChildEntityManager, ChildEntityBindingSource, EntityManager, _
                                                       EntityBindingSource.Current, GridEX_CustomTables, mContactList, mCompanyList, mGroupList, mOpportunityList, PreferencesEntity, PreferencesNetwork, PreferencesNetwork.PreferenceFolderShared & PreferencesNetwork.CurrentDetailsLayoutFileName(Me.ChildEntityManager.ManagedEntity.Name, Gallanex.Common.Classes.DetailsLayoutType.Detail), EntityBindingSource.Current.ID.ToString, EntityManager.ManagedEntity.Name, , True)
            ' The event arguments are rebuilt so that after-handlers get the created sub-entity
            ' and the parent, which the before-event did not carry.
            mCustomEntityItemEventArgs = New CustomEntityItemEventArgs(mCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)

            RaiseEvent EventAfterEdit(mCustomSubEntity, mCustomEntityItemEventArgs)

            If mCustomSubEntity IsNot Nothing Then
                If lastModified <> mCustomSubEntity.LastModified Then
                    RaiseEvent EventAfterSave(mCustomSubEntity, mCustomEntityItemEventArgs)
                End If


                RefreshUI(EntityBindingSource)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:Add")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the current row's record, lets EventBeforeEdit cancel, runs SubEntityItemEdit, then
    ''' reads the row's GUID again and looks the record up anew, so the after-events and the
    ''' LastModified comparison use the record as it stands after the editor closes.
    ''' </summary>
    Public Sub SubItemEdit(ByVal mGridEX As GridEX)
        Try
            ' The empty-selection check reads the grid passed in, but the row that is restored
            ' later belongs to GridEX_CustomTables.
            If mGridEX.SelectedItems.Count = 0 Then Exit Sub
            If mGridEX.GetRow(mGridEX.Row) Is Nothing Then Exit Sub
            ' The GUID is parsed from the cell's text. Text that is not a GUID throws, and the
            ' error is logged by the catch below.
            Dim mRecordGUID As Guid = New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString)
            Dim mCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
            If mCustomSubEntity Is Nothing Then Exit Sub
            Dim mCustomEntityItemEventArgs As New CustomEntityItemEventArgs(mCustomSubEntity, EntityBindingSource.Current, EntityManager.ManagedEntity.Name, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
            RaiseEvent EventBeforeEdit(mCustomSubEntity, mCustomEntityItemEventArgs)

            ' The row position is taken before editing because RefreshUI rebuilds the grid, and
            ' this value is used to go back to the same row afterwards.
            Dim mRowStart As Integer = GridEX_CustomTables.Row

            If Not mCustomEntityItemEventArgs.Cancel Then


                ' This is a snapshot taken before the edit. If the editor closes without saving,
                ' the timestamp stays the same and only EventAfterEdit fires. A save changes it
                ' and EventAfterSave fires as well.
                Dim mLastModofied As Date = mCustomSubEntity.LastModified

                Dim mPreferencesImpact As Preferences_Impact = Nothing
                mPreferencesImpact = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

                SubEntityItemEdit(HostFramework, EntityViewMode.Standard, EntityTabMode.Tab, mCustomSubEntity, EntityManager, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, ChildEntityBindingSource, GridEX_CustomTables, PreferencesEntity, PreferencesNetwork, True, PreferencesNetwork.PreferenceFolderShared & PreferencesNetwork.CurrentDetailsLayoutFileName(Me.ChildEntityManager.ManagedEntity.Name, Gallanex.Common.Classes.DetailsLayoutType.Detail))

                ' The GUID is read again from whichever row is current once the editor has closed,
                ' rather than reusing the one read before.
                mRecordGUID = New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString)
                mCustomSubEntity = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
                mCustomEntityItemEventArgs = New CustomEntityItemEventArgs(mCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                RaiseEvent EventAfterEdit(mCustomSubEntity, mCustomEntityItemEventArgs)

                If mLastModofied <> mCustomSubEntity.LastModified Then
                    RaiseEvent EventAfterSave(mCustomSubEntity, mCustomEntityItemEventArgs)
                End If

                RefreshUI(EntityBindingSource)

                ' The guard lets RowCount equal the saved position, and any error from setting Row
                ' is ignored. If that row no longer exists, the grid stays wherever RefreshUI left
                ' it.
                If GridEX_CustomTables.RowCount >= mRowStart Then
                    Try
                        GridEX_CustomTables.Row = mRowStart
                    Catch ex As Exception

                    End Try
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:Edit")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the selected records from the parent instead of deleting them: both the
    ''' ParentEntityID and ParentEntityName aliases are set to empty strings and the record is saved
    ''' with Update. No events are raised. Answering No returns False, and so does a single row
    ''' whose GUID matches no record, through the final return.
    ''' </summary>
    Public Function SubItemRemove(ByVal mGridEX As GridEX) As Boolean
        Try
            If mGridEX.SelectedItems.Count = 0 Then Exit Function
            ' The DataRow check and the count switch both read GridEX_CustomTables, not the grid
            ' passed in. With a count of 0, Case 0 does nothing and the method returns False at
            ' the end.
            If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow IsNot Nothing Then
                Select Case GridEX_CustomTables.SelectedItems.Count
                    Case 0
                    Case 1
                        If MessageBox.Show("Are you sure you want to remove this " & ChildEntityManager.ManagedEntity.DisplayName & " record?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim mRecordGUID As Guid = New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString)
                            Dim mCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
                            If mCustomSubEntity IsNot Nothing Then
                                ' A field alias that the child entity does not define is skipped,
                                ' and that field keeps its value. The other field is still
                                ' cleared.
                                Dim mCustomEntityFieldDescriptorID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                If mCustomEntityFieldDescriptorID IsNot Nothing Then
                                    mCustomEntityFieldDescriptorID.SetValue(mCustomSubEntity, "")
                                End If
                                Dim mCustomEntityFieldDescriptorParentID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                If mCustomEntityFieldDescriptorParentID IsNot Nothing Then
                                    mCustomEntityFieldDescriptorParentID.SetValue(mCustomSubEntity, "")
                                End If
                                mCustomSubEntity.Update()
                                Return True
                            End If
                        Else
                            Return False
                        End If
                    Case Else
                        Dim mCount As Integer = GridEX_CustomTables.SelectedItems.Count
                        Dim mMessage As String = "Are you sure you want to remove these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?"
                        If MessageBox.Show(mMessage, "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim mCanceled As Boolean = False
                            For Each mGridEXSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_CustomTables.SelectedItems
                                ' Here the cell value is assigned to a Guid directly, whereas the
                                ' single-row path parses the cell's text.
                                Dim mRecordGUID As Guid = mGridEXSelectedItem.GetRow.DataRow.item(RecordGUIDColumnKey)
                                Dim mCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
                                If mCustomSubEntity IsNot Nothing Then
                                    Dim mCustomEntityFieldDescriptorID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                    If mCustomEntityFieldDescriptorID IsNot Nothing Then
                                        mCustomEntityFieldDescriptorID.SetValue(mCustomSubEntity, "")
                                    End If
                                    Dim mCustomEntityFieldDescriptorParentID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                    If mCustomEntityFieldDescriptorParentID IsNot Nothing Then
                                        mCustomEntityFieldDescriptorParentID.SetValue(mCustomSubEntity, "")
                                    End If
                                    mCustomSubEntity.Update()
                                End If
                                ' DoEvents lets the window process pending messages between
                                ' records, so a long selection does not freeze the form.
                                Application.DoEvents()


                                If mCanceled Then
                                    Exit For
                                End If

                            Next
                            ' mCanceled is not changed inside the loop, so a confirmed multi-row
                            ' remove returns True whether or not every GUID found a record.
                            Return Not mCanceled
                        Else
                            Return False
                        End If
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:SubItemRemove")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes the selected records for good through SubEntityItemDelete. Each record gets its own
    ''' cancellable EventBeforeDelete, and EventAfterDelete fires only when the delete reports
    ''' success. A single record that is cancelled or not found falls through to the final return
    ''' False.
    ''' </summary>
    Public Function SubItemDelete(ByVal mGridEX As GridEX) As Boolean
        Try
            If mGridEX.SelectedItems.Count = 0 Then Exit Function
            If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow IsNot Nothing Then
                Select Case GridEX_CustomTables.SelectedItems.Count
                    Case 0
                    Case 1
                        If MessageBox.Show("Are you sure you want to delete this " & ChildEntityManager.ManagedEntity.DisplayName & " record?" & vbCr & vbCr & "Deleting cannot be undone.", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim mRecordGUID As Guid = New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString)
                            Dim mCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
                            If mCustomSubEntity IsNot Nothing Then
                                ' Unlike edit and add, these event arguments pass Nothing as the
                                ' parent.
                                Dim mCustomEntityItemEventArgs As New CustomEntityItemEventArgs(mCustomSubEntity, Nothing, EntityName, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                RaiseEvent EventBeforeDelete(mCustomSubEntity, mCustomEntityItemEventArgs)
                                If Not mCustomEntityItemEventArgs.Cancel Then
                                    Dim mDelete As Boolean = False
                                    mDelete = CustomSubEntity.SubEntityItemDelete(ChildEntityBindingSource, mCustomSubEntity)
                                    If mDelete Then
                                        RaiseEvent EventAfterDelete(mCustomSubEntity, mCustomEntityItemEventArgs)
                                    End If
                                    Return mDelete
                                End If
                            End If
                        Else
                            Return False
                        End If
                    Case Else
                        Dim mCount As Integer = GridEX_CustomTables.SelectedItems.Count
                        Dim mMessage As String = "Are you sure you want to delete these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?" & vbCr & vbCr & "Deleting cannot be undone."
                        If MessageBox.Show(mMessage, "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim mDeleted As Boolean = False
                            Dim mFailed As Boolean = False
                            For Each mGridEXSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_CustomTables.SelectedItems
                                Dim mRecordGUID As Guid = mGridEXSelectedItem.GetRow.DataRow.item(RecordGUIDColumnKey)
                                Dim mCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntityByGuid(mRecordGUID, ChildEntityManager)
                                If mCustomSubEntity IsNot Nothing Then
                                    Dim mCustomEntityItemEventArgs As New CustomEntityItemEventArgs(mCustomSubEntity, Nothing, EntityName, EntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                    RaiseEvent EventBeforeDelete(mCustomSubEntity, mCustomEntityItemEventArgs)
                                    If Not mCustomEntityItemEventArgs.Cancel Then
                                        ' For example, with three rows, say the first deletes, the
                                        ' second is cancelled and the third returns False: the
                                        ' loop stops after the third and the method returns False.
                                        ' Had the third row been cancelled instead, the method
                                        ' would return True.
                                        mDeleted = CustomSubEntity.SubEntityItemDelete(ChildEntityBindingSource, mCustomSubEntity)
                                        If mDeleted Then
                                            RaiseEvent EventAfterDelete(mCustomSubEntity, mCustomEntityItemEventArgs)
                                        End If
                                        mFailed = Not mDeleted
                                    End If

                                End If
                                Application.DoEvents()


                                ' mDeleted is set only by SubEntityItemDelete. The loop stops
                                ' after a delete that returns False. A cancelled or missing item
                                ' is skipped and keeps the previous result.
                                If mFailed Then
                                    Exit For
                                End If

                            Next
                            ' This reflects only the last record actually sent to
                            ' SubEntityItemDelete. If every record was cancelled or not found, it
                            ' stays False.
                            Return mDeleted
                        Else
                            Return False
                        End If
                End Select
            End If
        Catch ex As Exception
            ' Errors are logged and the method returns False. Records deleted before the error are
            ' not restored.
            LogError.Write(ex, "usrGridExControl:SubItemDelete")
        End Try
        Return False
    End Function

#End Region 'Sub Item

End Class

#End Region 'MainClass

End Namespace
