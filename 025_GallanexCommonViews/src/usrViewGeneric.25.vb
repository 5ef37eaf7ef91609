' Handles editing, deleting, duplicating and bulk activity changes for the rows of a Janus GridEX
' list. Work is sent by HostTableName to per-table routines, and custom sub-entities are handled
' here. The sub-entity paths read the grid selection, build CustomEntityItemEventArgs, and raise
' Before/After events whose subscribers can cancel. They then call the shared
' Classes.CustomSubEntity helpers. Grid and host-application handlers are detached around edits
' and bulk deletes, then reattached in Finally blocks so they do not run mid-operation. Errors are
' logged through LogError rather than rethrown to the caller.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Generic

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports gdata

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock


#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Class Level Variables"

#Region "Events - Declarations"

#End Region

#Region "Preferences"

#End Region

#Region "Events - Event "

#Region "frmSubEntityItemEditGallanex"

#End Region

#End Region

#End Region

#Region "Entity Edit from GridEX"

    ''' <summary>
    '''   Edits an existing list item.
    ''' </summary>
    ''' <param name = "cSubEntityItem">The cSubEntityItem to edit.</param>
    ''' <remarks>
    '''   Raises the BeforeEdit and AfterEdit events if the item is successfully updated.
    '''   Includes a wait cursor.
    '''   Called from: ViewGeneric.vb: SubItemEdit
    ''' </remarks>
    Public Sub SubItemEdit(ByVal cSubEntityItem As CustomSubEntityGallanex)
        ' Everything below runs inside one Try whose Catch logs the error, so any failure,
        ' including a malformed parent ID, ends the edit without reaching the caller. intReturn
        ' starts as None, so the final refresh is skipped unless a dialog returned OK or Yes.
        Try
            Dim intReturn As DialogResult = DialogResult.None

            ' The wait cursor is set here but not restored by this method; the parameterless
            ' overload saves and restores the cursor around its call.
            Cursor.Current = Cursors.WaitCursor

            ' An empty binding source is treated as not yet loaded. The whole list is fetched with
            ' both filter arguments Nothing, and a new BindingSource replaces the old instance.
            ' This happens before the item check, so the list gets loaded even when no item is
            ' passed.
            If EntityBindingSource.Count = 0 Then
                EntityList = Classes.CustomSubEntity.GetEntityList(EntityManager, Nothing, Nothing)
                EntityBindingSource = New BindingSource
                EntityBindingSource.DataSource = EntityList
            End If

            ' A Nothing item ends the call before any handler is detached, so nothing needs to be
            ' reattached.
            If cSubEntityItem Is Nothing Then Exit Sub

            ' For the Relate host type, the contact-change handler is detached for the length of
            ' the edit; the Finally block removes and adds it again, so it is attached after the
            ' edit even when an error occurs.
            If HostApplicationType = GallanexEnumorators.HostApplicationType.Relate Then
                RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            End If

            ' Handle Handlers
            GridEXRemoveHandlers()
            Try

                ' The event args capture the item and the grid's current bound object before
                ' anything changes; EventBeforeEdit subscribers can set Cancel to stop the edit.
                Dim cea As New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

                'then raise the BeforeEdit event
                RaiseEvent EventBeforeEdit(cSubEntityItem, cea)

                ' EditingActive is set after BeforeEdit is raised, whether or not the edit then
                ' goes ahead.
                EditingActive = True

                'if the edition has not been canceled
                If cea.Cancel = False Then
                    ' The preference text maps to a mode: SINGLE gives 0 (one reused edit form),
                    ' MULTIPLE gives 1 (a window per item), DETAILS gives 2 (the split detail
                    ' panel). Any other text, or a view mode other than Details or List, falls
                    ' back to 0. For example, a List view with SubEntity.ListView.EditMode set to
                    ' DETAILS yields 2.
                    Dim iEditMode As Integer = 0

                    Select Case EntityViewMode
                        Case GallanexEnumorators.EntityViewMode.Details
                            If Preferences.GetValue("SubEntity.DetailsView.EditMode") = "SINGLE" Then
                                iEditMode = 0
                            ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
                                iEditMode = 1
                            ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "DETAILS" Then
                                iEditMode = 2
                            Else
                                iEditMode = 0
                            End If
                        ' The List view reads its own preference key, so Details and List views
                        ' can use different edit modes.
                        Case GallanexEnumorators.EntityViewMode.List
                            If Preferences.GetValue("SubEntity.ListView.EditMode") = "SINGLE" Then
                                iEditMode = 0
                            ElseIf Preferences.GetValue("SubEntity.ListView.EditMode") = "MULTIPLE" Then
                                iEditMode = 1
                            ElseIf Preferences.GetValue("SubEntity.ListView.EditMode") = "DETAILS" Then
                                iEditMode = 2
                            Else
                                iEditMode = 0
                            End If
                        Case Else
                            iEditMode = 0
                    End Select


                    Select Case iEditMode
                        ' Mode 2 opens no dialog; it only switches a DynamicDouble splitter to
                        ' DynamicRight. intReturn stays None, so no AfterEdit event and no list
                        ' refresh follow.
                        Case 2
                            'toggle split panel to turn off
                            If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.DynamicDouble Then
                                Call SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.DynamicRight, False)
                            End If
                        Case Else

                            ' Get ParentEntity ... this is important to get the binding entity relationship
                            Dim cParentSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            Dim cParentSubEntityItem As CustomSubEntityGallanex = Nothing
                            Dim sParentEntityName As String = String.Empty
                            Dim ParentEntityID As New Guid
                            Dim cMutableEntityFieldDescriptor As CustomEntityFieldDescriptor

                            ' The parent is found through the sub-entity's own fields:
                            ' ParentEntityName names the parent's entity type and ParentEntityID
                            ' holds its key. When the name is empty, the parent manager and item
                            ' stay Nothing and are passed on that way.
                            cMutableEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            sParentEntityName = CType(DirectCast(cMutableEntityFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cSubEntityItem), String)
                            If sParentEntityName <> String.Empty Then
                                cMutableEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                ' The ID value is turned into text and parsed as a Guid, so a
                                ' value that is not Guid text raises an exception, which the outer
                                ' Catch logs, ending the edit.
                                ParentEntityID = New Guid(DirectCast(cMutableEntityFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cSubEntityItem).ToString)

                                cParentSubEntityManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, sParentEntityName)
                                ' An entity name with no matching manager leaves the parent item
                                ' Nothing, and the edit still continues.
                                If cParentSubEntityManager IsNot Nothing Then
                                    cParentSubEntityItem = Classes.CustomSubEntity.GetCustomSubEntityByGuid(ParentEntityID, cParentSubEntityManager)
                                End If
                            End If

                            ' The layout comes from the shared preference folder when the file exists
                            ' there. Otherwise the path is built under the workgroup folder as
                            ' Gallanex\Toolkit\EntityName\, and that path is not checked for existence.
                            Dim DetailsLayoutFileName As String = PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName
                            Dim LayoutfileExists As Boolean = System.IO.File.Exists(DetailsLayoutFileName)
                            If LayoutfileExists = False Then
                                DetailsLayoutFileName = String.Format("{0}\Gallanex\Toolkit\{1}\{2}", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, EntityName, CurrentDetailsLayoutFileName)
                            End If

                            ' Mode 1 gives each item its own window. If an undisposed window for
                            ' this item's ID is already open, it is brought forward and restored
                            ' instead, and no new form or dialog result is produced.
                            If iEditMode = 1 Then
                                'Show all in new window
                                If IsfrmSubEntityItemEditOpen(cSubEntityItem.ID, True) = False Then
                                    ' The window gets its own BindingSource over the shared
                                    ' EntityList, positioned on this item by key, so moving
                                    ' through records in that window does not move the grid's main
                                    ' binding source.
                                    Dim EntityBindingSourceSingleContact As New BindingSource
                                    EntityBindingSourceSingleContact.DataSource = EntityList
                                    EntityBindingSourceSingleContact.Position = EntityList.IndexOfKey(cSubEntityItem.ID)
                                    EntityBindingSourceSingleContact.ResetCurrentItem()

                                    Dim frm As frmSubEntityItemEditGallanex
                                    frm = New Classes.frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.SubEntity, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSourceSingleContact, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, DetailsLayoutFileName)
                                    frm.ShowInTaskbar = True

                                    ' The FormClosed subscription is attached before the form is
                                    ' handed to SubEntityItemEdit, so it is in place before the
                                    ' window can close.
                                    AddHandler frm.FormClosed, AddressOf frmSubEntityItemEdit_FormClosed

                                    ' This path passes False for the multi-monitor argument and
                                    ' the per-item form. The single-form path passes the computed
                                    ' flag and the reused form field instead.
                                    intReturn = Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cSubEntityItem, cParentSubEntityManager, cParentSubEntityItem, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, False, DetailsLayoutFileName, frm)
                                    ' A form is added to aryfrmSubEntityItem only after the edit
                                    ' call returns. The list keeps disposed forms, and the lookup
                                    ' helpers skip them by checking IsDisposed.
                                    aryfrmSubEntityItem.Add(frm)

                                End If
                            Else

                                ' Mode 0 reuses the one form kept in frmSubEntityItemEditGallanex.
                                ' It is built only when the field is Nothing, bound to the main
                                ' EntityBindingSource.
                                If frmSubEntityItemEditGallanex Is Nothing Then
                                    frmSubEntityItemEditGallanex = New Classes.frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.SubEntity, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, DetailsLayoutFileName)
                                End If

                                'keep track of if we save the item already
                                'so we can decide wether or not to raise AfterSave
                                'Preserve editing time of the item
                                Dim dtLastEdited As Date = cSubEntityItem.LastModified
                                ' bMultiMonitor holds the inverse of the row's MultiMonitor
                                ' setting and stays False when there is no AvailViewsRow. While it
                                ' is False, the form class's shared EventFormClose is handled by
                                ' RefreshEditFormListEventHandler.
                                Dim bMultiMonitor As Boolean = False
                                If AvailViewsRow IsNot Nothing Then
                                    bMultiMonitor = Not AvailViewsRow.MultiMonitor
                                End If

                                If bMultiMonitor = False Then
                                    AddHandler Classes.frmSubEntityItemEditGallanex.EventFormClose, RefreshEditFormListEventHandler
                                End If

                                ' The dialog result decides what follows: OK or Yes re-reads the
                                ' item and raises the after events, and None tears the reused form
                                ' down. Any other result, such as Cancel, leaves the form in place
                                ' for the next edit.
                                intReturn = Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cSubEntityItem, cParentSubEntityManager, cParentSubEntityItem, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, bMultiMonitor, DetailsLayoutFileName, frmSubEntityItemEditGallanex)

                                If intReturn = DialogResult.OK Or intReturn = DialogResult.Yes Then
                                    ' Pending window messages are processed before the saved item
                                    ' is read back.
                                    Application.DoEvents()

                                    ' The item is fetched again by ID, and the args are rebuilt,
                                    ' so AfterEdit and AfterSave carry the stored values rather
                                    ' than the object passed in.
                                    cSubEntityItem = Classes.CustomSubEntity.GetCustomSubEntityByGuid(cSubEntityItem.ID, EntityManager)
                                    cea = New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

                                    'raise the AfterEdit event
                                    RaiseEvent EventAfterEdit(cSubEntityItem, cea)

                                    ' AfterSave fires only when the stored LastModified differs
                                    ' from the value captured before the dialog. A dialog that
                                    ' returned OK without saving leaves both timestamps equal, so
                                    ' only AfterEdit is raised.
                                    If Date.Compare(dtLastEdited, cSubEntityItem.LastModified) <> 0 Then
                                        RaiseEvent EventAfterSave(cSubEntityItem, cea)
                                    End If
                                ElseIf intReturn = DialogResult.None Then
                                    ' A None result discards the reused form: its controls are
                                    ' unbound, its binding source is cleared, and it is disposed.
                                    ' The field is then reset to Nothing, so the next single-mode
                                    ' edit builds a new form.
                                    frmSubEntityItemEditGallanex.UnBindControls()
                                    frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                                    frmSubEntityItemEditGallanex.Dispose()
                                    frmSubEntityItemEditGallanex = Nothing
                                End If

                            End If
                    End Select

                End If

            Finally
                ' Runs even when the edit failed or was cancelled, so the contact-change handler
                ' and grid handlers are attached again. Removing before adding avoids a second
                ' subscription when one is still attached.
                If HostApplicationType = GallanexEnumorators.HostApplicationType.Relate Then
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                End If

                'Handle Handlers
                GridEXAddHandlers()
            End Try

            ' After an accepted edit, the list is reloaded and then the row for the edited item's
            ' ID is located through SetCustomEntityDataRowByID.
            If intReturn = DialogResult.OK Or intReturn = DialogResult.Yes Then
                ' add handler here to handler row index position
                RefreshList()
                SetCustomEntityDataRowByID(cSubEntityItem.ID, True)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit:Sender")

        End Try

    End Sub

    ''' <summary>
    ''' Returns True for the first undisposed per-item window whose entity ID matches, optionally
    ''' bringing it forward and restoring it from minimized. Disposed windows left in the list are
    ''' skipped, and an exception is logged and yields the default False.
    ''' </summary>
    Private Function IsfrmSubEntityItemEditOpen(ByVal ID As Guid, ByVal BringToFront As Boolean) As Boolean

        Try

            For Each frm As frmSubEntityItemEditGallanex In aryfrmSubEntityItem
                If frm.IsDisposed = False Then
                    If frm.GetEntityItem.ID = ID Then
                        If BringToFront = True Then
                            frm.BringToFront()
                            If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
                        End If
                        Return True
                    End If
                End If
            Next

            'Not Found
            Return False

        Catch ex As Exception
            LogError.Write(ex, "IsfrmSubEntityItemEditOpen")
        End Try

    End Function

    ''' <summary>
    ''' Disposes every undisposed per-item window showing the given ID. The disposed forms stay in
    ''' aryfrmSubEntityItem, where the IsDisposed checks make the lookups ignore them.
    ''' </summary>
    Private Sub ClosefrmSubEntityItemEdit(ByVal ID As Guid)

        Try

            For Each frm As frmSubEntityItemEditGallanex In aryfrmSubEntityItem
                If frm.IsDisposed = False Then
                    If frm.GetEntityItem.ID = ID Then
                        frm.Dispose()
                    End If
                End If
            Next


        Catch ex As Exception
            LogError.Write(ex, "ClosefrmSubEntityItemEdit")
        End Try

    End Sub

    ''' <summary>
    '''   Edits the list item of the selected row.
    ''' </summary>
    ''' <remarks>
    '''   Raises the BeforeEdit and AfterEdit events if the item is successfully updated.
    '''   Includes a wait cursor.
    '''   Called from: ViewGeneric.vb: SubItemEdit
    ''' </remarks>
    Public Sub SubItemEdit()
        ' Logs on first if the framework session is not logged on. If logon still fails, the row
        ' check below runs, but no editor opens because of the IsLoggedOn test.
        Try
            If HostFramework.IsLoggedOn = False Then
                HostFrameworkLogOn(StartupPadfile, StartupUsername, Startuppw)
            End If

            ' Row is negative when no grid row is current, so the user is asked to select one and
            ' nothing else happens.
            If usrGridExGeneric.GridEX.Row < 0 Then
                MessageBox.Show("Please select a row to edit.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If HostFramework.IsLoggedOn = True Then
                ' Standard tables go to their own edit routines; History and tHistory share one
                ' routine, as do Note and tNote.
                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact
                        ContactEdit()
                    Case ACTData.ACTTableName.Company
                        CompanyEdit()
                    Case ACTData.ACTTableName.Group
                        GroupEdit()
                    Case ACTData.ACTTableName.Opportunity
                        OpportunityEdit()
                    Case ACTData.ACTTableName.Activity
                        ActivityEdit()
                    Case ACTData.ACTTableName.History, ACTData.ACTTableName.tHistory
                        HistoryEdit()
                    Case ACTData.ACTTableName.Note, ACTData.ACTTableName.tNote
                        NoteEdit()
                    Case ACTData.ACTTableName.SubEntity
                        ' Only the SubEntity case turns the current GridEX row into a sub-entity
                        ' here. A Nothing result is thrown as a custom exception and ends in this
                        ' method's Catch, which logs it.
                        Dim cSubEntityItem As CustomSubEntityGallanex = Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))

                        If cSubEntityItem Is Nothing Then
                            Throw New Classes.ExceptionCustom.ACTCustomException("PopulateGridExRow: GetSubEntityItem returned nothing")
                        End If
                        ' The caller's cursor is saved and put back after the edit. The overload
                        ' called catches its own errors, so the restore is reached even when that
                        ' edit fails.
                        Dim tempCursor As Cursor
                        tempCursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor
                        Me.SubItemEdit(cSubEntityItem)
                        Cursor.Current = tempCursor
                        Return
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit")
        End Try

    End Sub

    Private Sub SubItemChangeValues()
        Try

            ' With nothing selected there is nothing to change. Tables other than Activity and
            ' Opportunity fall through the Select and are ignored.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

            Select Case HostTableName
                Case ACTData.ACTTableName.Activity
                    ' Activity notifications are suspended around the bulk change and resumed after
                    ' RefreshList, also when either fails. Opportunities are changed without suspending.
                    HostFramework.Activities.SuspendNotification()
                    Try
                        Classes.Activities.ChangeActivities(HostApplication, HostFramework, GetActivityListSelected(True), String.Empty)
                        RefreshList()
                    Finally
                        HostFramework.Activities.ResumeNotification()
                    End Try
                Case ACTData.ACTTableName.Opportunity
                    Classes.Opportunities.ChangeValues(HostFramework, GetOpportunityListSelected(True), String.Empty)
                    RefreshList()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "SubItemChangeValues")

        End Try


    End Sub

    ''' <summary>
    ''' Reassigns the selected activities without checking HostTableName. Notifications are
    ''' suspended for the bulk change and resumed in Finally, even if the reassign or the refresh
    ''' throws.
    ''' </summary>
    Private Sub SubItemReassign()
        Try

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

            HostFramework.Activities.SuspendNotification()
            Try
                Classes.Activities.ReassignActivity(HostFramework, GetActivityListSelected(True))
                RefreshList()
            Finally
                HostFramework.Activities.ResumeNotification()
            End Try
        Catch ex As Exception
            LogError.Write(ex, "SubItemReassign")

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same suspend, act, refresh and resume sequence as reassigning, applied to
    ''' rescheduling the selected activities.
    ''' </summary>
    Private Sub SubItemReschedule()
        Try

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

            HostFramework.Activities.SuspendNotification()
            Try
                Classes.Activities.RescheduleActivities(HostFramework, GetActivityListSelected(True))
                RefreshList()
            Finally
                HostFramework.Activities.ResumeNotification()
            End Try

        Catch ex As Exception
            LogError.Write(ex, "SubItemReschedule")

        End Try

    End Sub

#End Region

#Region "Entity Delete from GridEX"

    ''' <summary>
    '''   Deletes a list item.
    ''' </summary>
    ''' <param name = "cSubEntity">The cSubEntity to delete.</param>
    ''' <returns>True if the item was successfully deleted.</returns>
    ''' <remarks>
    '''   Raises the BeforeDelete event before the item is deleted.
    '''   Called from: ViewGeneric.vb: BtnDelete_Click, mtbmnuContactsList_DelClickHandler
    ''' </remarks>
    Public Function SubItemDelete(ByVal cSubEntity As Classes.CustomSubEntityGallanex) As Boolean

        ' EventBeforeDelete subscribers can cancel by setting Cancel; otherwise the result of
        ' SubEntityItemDelete on the binding source is returned. This overload raises no
        ' AfterDelete and does not refresh the list. A PermissionDeniedException is shown to the
        ' user and other errors are logged, and both leave the default False.
        Try
            Dim e As CustomEntityItemEventArgs
            e = New CustomEntityItemEventArgs(cSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

            'raise the before item delete event
            RaiseEvent EventBeforeDelete(cSubEntity, e)

            'if the deletion has not been canceled
            If e.Cancel = False Then
                SubItemDelete = Classes.CustomSubEntity.SubEntityItemDelete(EntityBindingSource, cSubEntity)
            Else
                'the deletion process was canceled
                SubItemDelete = False
            End If

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "SubItemDelete:cSubEntity")

        End Try

    End Function

    ''' <summary>
    ''' For standard tables the per-table delete routines run and the function ends with the default
    ''' False, because only the SubEntity branch passes a result back. No selection returns False
    ''' without any prompt.
    ''' </summary>
    Public Function SubItemDelete() As Boolean
        'Deletes selected list items.

        Dim myGridEX As Janus.Windows.GridEX.GridEX

        Try
            myGridEX = Me.usrGridExGeneric.GridEX

            'Check for no selections
            If myGridEX.SelectedItems.Count = 0 Then
                Return False
            End If

            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    ContactDelete()

                Case ACTData.ACTTableName.Company
                    CompanyDelete()

                Case ACTData.ACTTableName.Group
                    GroupDelete()

                Case ACTData.ACTTableName.Opportunity
                    OpportunityDelete()

                Case ACTData.ACTTableName.Activity
                    ActivityDelete()

                Case ACTData.ACTTableName.History
                    HistoryDelete()

                Case ACTData.ACTTableName.Note
                    NoteDelete()

                Case ACTData.ACTTableName.SubEntity
                    ' Sub-entities go through the confirming overload with NeedtoRefresh True, so
                    ' that overload refreshes the list after its bulk loop.
                    Return SubItemDelete(True)

            End Select

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "SubItemDelete")

        End Try

    End Function

    ''' <summary>
    '''   Delete Sub Entities IEnumerable
    ''' </summary>
    ''' <param name = "NeedtoRefresh"></param>
    ''' <returns></returns>
    ''' <remarks>
    '''   Raises the BeforeDelete and AfterDelete events if the item is successfully deleted.
    '''   Called from: frmList.vb: tsmContactListDeleteClick, btnDelete_Click
    '''   'frmSubEntityItemList: frmSubEntityItemListDBClick, btnDelClikc
    '''   'frmSubEntityListView.vb: mnuSubEntityItemDeleteClick
    '''                             ' frmSubEntityItemEdit.vb: tbaritmDelete_Click
    ''' </remarks>
    Public Function SubItemDelete(ByVal NeedtoRefresh As Boolean) As Boolean
        Dim blnSuccess As Boolean

        Dim cCustomSubEntity As CustomSubEntityGallanex

        Dim intReturn As DialogResult

        Dim CustomEntityItemsCount As Integer
        Dim sMsg As String
        Dim cCustomSubEntityList As CustomEntityList(Of CustomSubEntityGallanex)

        Try
            ' Returns False when the current row has no data row or nothing is selected. A single
            ' selection is confirmed with a prompt whose default is No, then handed to the
            ' single-item overload and followed by a refresh; several selections take the bulk
            ' path below.
            If Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row).DataRow Is Nothing OrElse Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Return False

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then

                intReturn = MessageBox.Show("Are you sure you want to delete this " + EntityName + " record?" + vbCr + vbCr + "Deleting cannot be undone.", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If intReturn = DialogResult.No Then Return False

                cCustomSubEntity = CType(Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row)), CustomSubEntityGallanex)

                If cCustomSubEntity Is Nothing Then Throw New Classes.ExceptionCustom.ACTCustomException("CurrentSubEntityItem returned nothing")

                blnSuccess = SubItemDelete(cCustomSubEntity)
                RefreshList()
                Return blnSuccess

            Else

                ' For several items the grid and host handlers are detached before the selection
                ' is read, so those handlers do not run while records are removed. Both the Yes
                ' and No branches attach them again.
                GridEXRemoveHandlers()
                RemoveHostAppplicationHandlers()
                cCustomSubEntityList = GetCustomSubEntityListSelected(True)

                ' The count is taken once and used in both the prompt and the progress maximum;
                ' for example, five selected records produce "delete these 5 ... records?".
                CustomEntityItemsCount = cCustomSubEntityList.Count
                sMsg = "Are you sure you want to delete these " + cCustomSubEntityList.Count.ToString + " " + EntityName + " records?" + vbCr + vbCr + "Deleting cannot be undone."


                intReturn = MessageBox.Show(sMsg, "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If intReturn = DialogResult.No Then
                    GridEXAddHandlers()
                    AddHostAppplicationHandlers()
                    Return False
                End If
                ' The progress window is always created but shown only for more than three items.
                ' With two or three items it stays hidden, and the PerformStep call below is
                ' skipped.
                oProgressBar = New frmProgressBar()
                oProgressBar.Text = "Gallanex.UI.Impact.v5: deleting"
                If CustomEntityItemsCount > 3 Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = CustomEntityItemsCount

                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim blnResult As Boolean = False

                ' The IDs are copied first, and each record is fetched again by its Guid through
                ' EntityManager inside the loop, rather than using the objects from the selection
                ' list.
                Dim aryIDList As New ArrayList

                For idx As Integer = 0 To cCustomSubEntityList.Count - 1
                    aryIDList.Add(cCustomSubEntityList(idx).ID)
                Next

                cCustomSubEntity = Nothing
                Try
                    ' The loop stops at the first cancelled or failed delete. A record that can no
                    ' longer be fetched leaves blnResult as it was: as the first ID it stops the
                    ' loop with False, and later it keeps the previous True and the loop goes on.
                    ' For IDs A, B and C with B cancelled, A is deleted, B stays, and C is never
                    ' tried.
                    For Each ID As Guid In aryIDList
                        cCustomSubEntity = Classes.CustomSubEntity.GetCustomSubEntityByGuid(ID, EntityManager)

                        'custom entity is deletable
                        If cCustomSubEntity IsNot Nothing Then

                            Dim eat As CustomEntityItemEventArgs
                            eat = New CustomEntityItemEventArgs(cCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

                            'raise the before item delete event
                            RaiseEvent EventBeforeDelete(cCustomSubEntity, eat)

                            'if the deletion has not been canceled
                            If eat.Cancel = False Then
                                blnResult = Classes.CustomSubEntity.SubEntityItemDelete(EntityBindingSource, cCustomSubEntity)
                                ' Any attempted delete sets NeedtoRefresh, so the list is reloaded
                                ' after the loop even when the caller passed False.
                                NeedtoRefresh = True
                                'raise the after item delete event
                                eat = New CustomEntityItemEventArgs(cCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                                RaiseEvent EventAfterDelete(cCustomSubEntity, eat)
                            Else
                                'the deletion process was canceled
                                blnResult = False
                            End If

                        End If

                        If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                        ' DoEvents lets the progress window repaint and keeps the UI responsive
                        ' between deletes.
                        Application.DoEvents()

                        If blnResult = False Then Exit For

                    Next

                Finally
                    ' Close runs even when the window was never shown, and also after an error.
                    oProgressBar.Close()
                    GridEXAddHandlers()
                    AddHostAppplicationHandlers()
                End Try
                If NeedtoRefresh Then RefreshList()

                ' The result is True when the last record actually processed was deleted, and
                ' False when the loop stopped on a cancelled or failed delete.
                Return blnResult

            End If

        Catch ex As Exception
            ' Errors are logged and the function returns the default False; the Finally block
            ' above has already closed the progress window and reattached the handlers.
            LogError.Write(ex, "SubItemDelete:NeedtoRefresh")

        End Try

    End Function

    ''' <summary>
    ''' Sends the duplicate request to the routine for HostTableName under a wait cursor;
    ''' ShowDuplicatePattern is passed only to the sub-entity routine.
    ''' </summary>
    Public Function SubItemDuplicate(ByVal ShowDuplicatePattern As Boolean) As CustomSubEntityGallanex

        Try
            Cursor.Current = Cursors.WaitCursor

            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    ContactDuplicate()
                Case ACTData.ACTTableName.Company
                    CompanyDuplicate()
                Case ACTData.ACTTableName.Group
                    GroupDuplicate()
                Case ACTData.ACTTableName.Opportunity
                    OpportunityDuplicate()
                Case ACTData.ACTTableName.Activity
                    ActivityDuplicate()
                Case ACTData.ACTTableName.History
                    HistoryDuplicate()
                Case ACTData.ACTTableName.Note
                    NoteDuplicate()
                Case ACTData.ACTTableName.SubEntity
                    SubEntityItemDuplicate(ShowDuplicatePattern)

            End Select

        Catch ex As Exception
            ' Errors from any duplicate routine are logged under the NoParms tag and are not
            ' rethrown.
            LogError.Write(ex, "SubItemDuplicate:NoParms")

        End Try

    End Function

#End Region


End Class
