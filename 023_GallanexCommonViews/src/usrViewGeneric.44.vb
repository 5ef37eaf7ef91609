' Part of a user control that shows entity records in a grid and opens editors for the selected
' row. The parameterless SubItemEdit reads the current grid row, logs on to the host framework if
' needed and dispatches by host table to an edit routine. For sub-entity tables it detaches host
' and grid handlers, then calls SubItemEditSticky or SubItemEdit(item). Afterwards it reattaches
' the handlers, refreshes the list and restores the previous row position. Edit forms opened in
' multiple mode are tracked in aryfrmSubEntityItem, so IsfrmSubEntityItemEditOpen and
' ClosefrmSubEntityItemEdit can find them by item ID. ScanforDuplicate opens a duplicate-scan
' dialog for sub-entities.
Imports System.IO
Imports System.Runtime.CompilerServices

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ActivitiesCalendar
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.Scheduler
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.UI
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Notes
Imports Act.Framework.FilterAndSort
Imports Gallanex.Common.Classes.CustomSubEntity


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Standard Code Start"

#End Region

#Region "Standard Properties"


#End Region

#Region "SubEntity Methods"

    ''' <summary>
    ''' Edits one item through the smart-note editor instead of the edit form. A Nothing item only
    ''' refreshes the entity list array. Any exception is logged here and not rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub SubItemEditSticky(ByVal cSubEntityItem As CustomSubEntityGallanex)

        Dim oDialogResult As DialogResult

        Try

            Cursor.Current = Cursors.WaitCursor
            RefreshEntityListArray()

            If Not cSubEntityItem Is Nothing Then

                ' RemoveHandler takes off one subscription per call and does nothing when the
                ' handler is not attached, so repeated calls clear duplicate subscriptions and
                ' contact changes cannot refresh the list while the note is edited.
                If HostApplicationType = HostApplicationType.Contact Then
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                End If

                Dim lAllowUserEdit As Boolean = True

                ' Defaults apply when not logged on: an empty directory and the "_Startup" view
                ' name. When logged on, the workgroup path and the current database name replace
                ' them.
                Dim PadNotesDirectory As String = String.Empty
                Dim PadNotesCustomView As String = "_Startup"

                If HostFramework.IsLoggedOn Then
                    PadNotesDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    PadNotesCustomView = HostFramework.CurrentDatabase
                End If

                ' The smart-note preference folder is built as preference path, support folder and
                ' a fixed subfolder, ending with a backslash.
                Dim padNotes As Preferences_SmartNotes = New Preferences_SmartNotes(GetPreferencePath() & "\" & GallanexSupportFolder & "\Gallanex.UI.SmartNotes\", PadNotesDirectory, PadNotesCustomView)
                ' The item is looked up again by its ID in EntityManager, so the editor receives
                ' the manager's copy rather than the object passed in.
                SmartNotes.SmartNoteItemEdit(HostApplication, HostFramework, GetCustomSubEntityByGuid(cSubEntityItem.ID, EntityManager), EntityManager, Preferences, PreferencesEntity, padNotes, lAllowUserEdit)

                ' Two removals followed by one add leave the refresh handler attached a single
                ' time, even if it was added again during editing.
                If HostApplicationType = HostApplicationType.Contact Then

                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                End If

                ' Reselects the edited item's row in the grid by its ID.
                SetCustomEntityDataRowByID(cSubEntityItem.ID, True)
                Cursor.Current = Cursors.Default

            End If

        Catch exp As Exception
            LogError.Write(exp, "SubItemEdit:Sender")
        End Try

    End Sub

    ''' <summary>
    ''' Edits one sub-entity item in one of three modes, stored in lint. Mode 0 uses a single
    ''' reusable edit form, mode 1 allows one form per item, and mode 2 opens no form. The
    ''' contact-changed handler is detached during the edit and attached once afterwards.
    ''' </summary>
    Public Sub SubItemEdit(ByVal cSubEntityItem As CustomSubEntityGallanex)

        Dim oDialogResult As DialogResult


        Try
            Cursor.Current = Cursors.WaitCursor
            RefreshEntityListArray()

            If Not cSubEntityItem Is Nothing Then

                If HostApplicationType = HostApplicationType.Contact Then

                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    'Dont want the Event Added twice when refreshing the Form on now notes, as you cannot remove the event
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                End If

                Dim FrmModeBoth As Boolean

                FrmModeBoth = True

                Dim lint As Integer = 0

                ' Only the Details view reads the edit-mode preference. For example, Details view
                ' with "MULTIPLE" gives 1, while List view with the same preference gives 0.
                ' Unknown values also give 0.
                Select Case EntityViewMode

                    Case EntityViewMode.Details
                        If Preferences.GetValue("SubEntity.DetailsView.EditMode") = "SINGLE" Then
                            lint = 0
                        ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
                            lint = 1
                        ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "DETAILS" Then
                            lint = 2
                        Else
                            lint = 0
                        End If

                    Case EntityViewMode.List
                        lint = 0

                    Case Else
                        lint = 0

                End Select

                Select Case lint

                    ' Mode 2 only collapses the split view to grid-only when it is currently
                    ' showing both the grid and details.
                    Case 2
                        If SplitContainerGetViewMode() = SplitterMode.GridExAndDetails Then
                            SplitContainerSetViewMode(SplitterMode.GridExOnly, False)
                        End If


                    Case Else

                        ' Looks up the parent (master) item. ParentEntityName must be non-empty,
                        ' and ParentEntityID must pass the GUID check. A manager for that entity
                        ' name must also be found. If any of these fails, the master manager and
                        ' item stay Nothing.
                        Dim cMasterSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                        Dim cMasterSubEntityItem As CustomSubEntityGallanex = Nothing
                        Dim lMasterEntityName As String = String.Empty
                        Dim lMasterEntityID As Guid = New Guid
                        Dim LParentEntityName As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If Not LParentEntityName Is Nothing Then lMasterEntityName = LParentEntityName.GetValue(cSubEntityItem)

                        If lMasterEntityName <> String.Empty Then

                            Dim LParentEntityID As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            If Not LParentEntityID.GetValue(cSubEntityItem) Is Nothing Then
                                ' The parent ID is parsed only when its string form is accepted as
                                ' a GUID, so a malformed value leaves no master instead of
                                ' throwing in the Guid constructor.
                                If Gallanex.Common.Data.SQL.IsGUID(CStr(LParentEntityID.GetValue(cSubEntityItem))) Then
                                    lMasterEntityID = New Guid(CStr(LParentEntityID.GetValue(cSubEntityItem)).ToString)
                                    cMasterSubEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, lMasterEntityName)
                                    If Not cMasterSubEntityManager Is Nothing Then cMasterSubEntityItem = GetCustomSubEntityByGuid(lMasterEntityID, cMasterSubEntityManager)
                                End If

                            End If

                        End If

                        ' The layout file is taken from the shared preference folder first. When
                        ' no file exists there, the path falls back to the workgroup Toolkit
                        ' folder for this entity.
                        Dim LayoutPathFileName As String = PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName

                        If Not File.Exists(LayoutPathFileName) Then
                            LayoutPathFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & CurrentDetailsLayoutFileName
                        End If

                        Select Case lint

                            ' Multiple mode: if a form for this item is already open, it is
                            ' brought forward and nothing else happens. Otherwise the shared form
                            ' field is reused or created, edited and then recorded in
                            ' aryfrmSubEntityItem.
                            Case 1

                                If IsfrmSubEntityItemEditOpen(cSubEntityItem.ID, True) = False Then

                                    Dim lCreateNewForm As Boolean = False
                                    ' A new form is built only when the field is Nothing or
                                    ' disposed. Otherwise the existing instance, with the
                                    ' arguments it was constructed with, is reused.
                                    If frmSubEntityItemEditGallanex Is Nothing Then
                                        lCreateNewForm = True
                                    Else
                                        If frmSubEntityItemEditGallanex.IsDisposed Then lCreateNewForm = True
                                    End If

                                    If lCreateNewForm Then
                                        frmSubEntityItemEditGallanex = New Classes.frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.subEntity, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, LayoutPathFileName)
                                    End If

                                    frmSubEntityItemEditGallanex.ShowInTaskbar = True
                                    ' Removing before adding keeps FormClosed subscribed once,
                                    ' even when the same form instance is reused for several
                                    ' edits.
                                    RemoveHandler frmSubEntityItemEditGallanex.FormClosed, AddressOf frmSubEntityItemEdit_FormClosed
                                    AddHandler frmSubEntityItemEditGallanex.FormClosed, AddressOf frmSubEntityItemEdit_FormClosed

                                    Dim lAllowAddNextRecord As Boolean = True

                                    oDialogResult = SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cSubEntityItem, cMasterSubEntityManager, cMasterSubEntityItem, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, lAllowAddNextRecord, LayoutPathFileName, frmSubEntityItemEditGallanex)
                                    ' The Contains check keeps the tracking list free of
                                    ' duplicates, because the same instance may be reused.
                                    If Not aryfrmSubEntityItem.Contains(frmSubEntityItemEditGallanex) Then aryfrmSubEntityItem.Add(frmSubEntityItemEditGallanex)

                                End If

                            ' Single mode edits in the one shared form field, creating it on first
                            ' use or after disposal.
                            Case Else

                                Dim lCreateNewForm As Boolean = False
                                If frmSubEntityItemEditGallanex Is Nothing Then
                                    lCreateNewForm = True
                                Else
                                    If frmSubEntityItemEditGallanex.IsDisposed Then lCreateNewForm = True
                                End If

                                If lCreateNewForm Then
                                    frmSubEntityItemEditGallanex = New Classes.frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.subEntity, EntityViewMode, EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, LayoutPathFileName)
                                End If

                                Dim cLastModified As DateTime = cSubEntityItem.LastModified
                                Dim lAllowAddNextRecord As Boolean = True

                                If lAllowAddNextRecord = False Then
                                    AddHandler Classes.frmSubEntityItemEditGallanex.EventFormClose, RefreshEditFormListEventHandler
                                End If

                                ' Remove-then-add keeps the layout-name change handler attached
                                ' once on a reused form.
                                RemoveHandler frmSubEntityItemEditGallanex.CurrentLayoutFileNameChanged, AddressOf FrmSubEntityItemEditGallanex_CurrentLayoutFileNameChanged
                                AddHandler frmSubEntityItemEditGallanex.CurrentLayoutFileNameChanged, AddressOf FrmSubEntityItemEditGallanex_CurrentLayoutFileNameChanged

                                oDialogResult = SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cSubEntityItem, cMasterSubEntityManager, cMasterSubEntityItem, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, lAllowAddNextRecord, LayoutPathFileName, frmSubEntityItemEditGallanex)

                                ' OK and Yes both count as saved. Pending messages are processed
                                ' first, then the item is fetched again so the later row
                                ' reselection uses the stored item.
                                If oDialogResult = DialogResult.OK Or oDialogResult = DialogResult.Yes Then

                                    Application.DoEvents()
                                    'Looks like products were not being saved properly. Must be caused be the autosave of records.
                                    'Code Messed Up. It would not save unless the focus was lost.
                                    cSubEntityItem = GetCustomSubEntityByGuid(cSubEntityItem.ID, EntityManager)

                                ElseIf oDialogResult = DialogResult.None Then


                                    ' A None result tears the form down completely and clears the
                                    ' field, so the next edit constructs a fresh form.
                                    frmSubEntityItemEditGallanex.UnBindControls()
                                    frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                                    frmSubEntityItemEditGallanex.Dispose()
                                    frmSubEntityItemEditGallanex = Nothing

                                End If


                        End Select

                End Select


                ' Same re-subscription as the sticky path, leaving the contact refresh handler
                ' attached once.
                If HostApplicationType = HostApplicationType.Contact Then

                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                End If
                ' Reselects the edited item's row; after a save this is the freshly fetched item.
                SetCustomEntityDataRowByID(cSubEntityItem.ID, True)
                Cursor.Current = Cursors.Default
            End If

        Catch exp As Exception
            LogError.Write(exp, "SubItemEdit:Sender")
        End Try

    End Sub

    ''' <summary>
    ''' Scans the tracked forms, skipping disposed ones, and compares each form's item ID. On the
    ''' first match it can make the form visible, bring it forward and restore it from minimized,
    ''' then returns True. It returns False when nothing matches. After a logged exception, the
    ''' function falls through and returns the default False.
    ''' </summary>
    Private Function IsfrmSubEntityItemEditOpen(ByVal ID As Guid, ByVal BringToFront As Boolean) As Boolean

        Try

            For Each frm As frmSubEntityItemEditGallanex In Me.aryfrmSubEntityItem
                If frm.IsDisposed = False Then
                    Dim pCSubEntityItem As CustomSubEntityGallanex = frm.GetEntityItem
                    If pCSubEntityItem.ID = ID Then
                        If BringToFront Then
                            frm.Visible = True
                            frm.BringToFront()
                            If frm.WindowState = FormWindowState.Minimized Then
                                frm.WindowState = FormWindowState.Normal
                            End If
                        End If
                        Return True
                    End If
                End If
            Next

            Return False

        Catch exp As Exception
            LogError.Write(exp, "IsfrmSubEntityItemEditOpen")
        End Try

    End Function

    ''' <summary>
    ''' Disposes every non-disposed tracked form whose item ID matches. The entries stay in
    ''' aryfrmSubEntityItem, and later scans skip them through the IsDisposed check.
    ''' </summary>
    Private Sub ClosefrmSubEntityItemEdit(ByVal ID As Guid)

        Try

            For Each frm As frmSubEntityItemEditGallanex In Me.aryfrmSubEntityItem
                If frm.IsDisposed = False Then
                    Dim pCSubEntityItem As CustomSubEntityGallanex = frm.GetEntityItem
                    If pCSubEntityItem.ID = ID Then frm.Dispose()
                End If
            Next

        Catch exp As Exception
            LogError.Write(exp, "ClosefrmSubEntityItemEdit")
        End Try

    End Sub

#End Region

#Region "Sub Entity Cleanup"

    ''' <summary>
    ''' Edits the row selected in the grid by calling the edit routine for the current host table.
    ''' Sub-entities are handled here directly; tables not listed do nothing.
    ''' </summary>
    Public Sub SubItemEdit()

        Try

            ' Logs on with the startup pad file and credentials. The second IsLoggedOn check below
            ' means nothing is edited if this logon does not succeed.
            If Not HostFramework.IsLoggedOn Then
                HostFrameworkLogOn(Me.StartupPadfile, Me.StartupUsername, Me.Startuppw)
            End If

            ' A negative grid row is treated as no selection, and the user is told to pick a row.
            If usrGridExGeneric.GridEX.Row < 0 Then
                MessageBox.Show("Please select a row to edit.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If HostFramework.IsLoggedOn Then

                Select Case HostTableName

                    Case ACTData.ACTTableName.Contact, ACTData.ACTTableName.ContactGroupContact
                        ContactEdit()

                    Case ACTData.ACTTableName.Company
                        CompanyEdit()

                    Case ACTData.ACTTableName.ContactGroup
                        GroupEdit()

                    Case ACTData.ACTTableName.Opportunity, ACTData.ACTTableName.OpportunityContact
                        OpportunityEdit()

                    Case ACTData.ACTTableName.History, ACTData.ACTTableName.HistoryInformation
                        ActivityEdit()

                    Case ACTData.ACTTableName.HistoryLog
                        HistoryEdit()

                    Case ACTData.ACTTableName.Note
                        NoteEdit()

                    Case ACTData.ACTTableName.Document
                        DocumentEdit()

                    Case ACTData.ACTTableName.OpportunityProduct
                        MessageBox.Show("Please go to the opportunity to edit each product.", "Impact")

                    Case ACTData.ACTTableName.SecondaryContact
                        ContactSecondaryEdit()

                    Case ACTData.ACTTableName.subEntity

                        ' The item comes from the current grid row. A Nothing result is thrown as
                        ' an exception, which the handler below logs.
                        Dim cSubEntityItem As CustomSubEntityGallanex = Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))
                        If cSubEntityItem Is Nothing Then
                            Throw New ACTCustomException("PopulateGridExRow: GetSubEntityItem returned nothing")
                        End If

                        Dim lOldCursor As Cursor = System.Windows.Forms.Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' Row and first visible row are saved before editing so the grid position
                        ' can be restored after RefreshList rebuilds it.
                        Dim lOldRow As Integer = usrGridExGeneric.GridEX.Row
                        Dim lOldFirstRow As Integer = usrGridExGeneric.GridEX.FirstRow
                        ' Host and grid handlers are detached while the editor runs, so events
                        ' raised during editing do not reach this control. They are reattached
                        ' right after.
                        RemoveHostAppplicationHandlers()
                        RemoveGridEXHandlers()


                        ' Items of the "STICKIES" entity go to the smart-note editor; every other
                        ' entity uses the edit form.
                        If EntityName = "STICKIES" Then
                            Me.SubItemEditSticky(cSubEntityItem)
                        Else
                            Me.SubItemEdit(cSubEntityItem)
                        End If

                        AddHostAppplicationHandlers()
                        AddGridEXHandlers()

                        Dim lupdate As Boolean = True
                        If lupdate = True Then RefreshList()

                        ' The old position is restored only if that row still exists. For example,
                        ' old row 5 with 10 rows is restored. Old row 5 with only 4 rows falls
                        ' through and selects row 0 instead. An empty grid keeps no selection.
                        If usrGridExGeneric.GridEX.RowCount > lOldRow And lOldRow > -1 And usrGridExGeneric.GridEX.RowCount > 0 Then
                            usrGridExGeneric.GridEX.FirstRow = lOldFirstRow
                            usrGridExGeneric.GridEX.Row = lOldRow
                        Else

                            ' An old row of -2 sets the row to -3 in either filter mode.
                            If lOldRow = -2 Then
                                If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                                    usrGridExGeneric.GridEX.Row = -3
                                Else
                                    usrGridExGeneric.GridEX.Row = -3
                                End If
                            Else
                                If usrGridExGeneric.GridEX.RowCount <> 0 Then
                                    usrGridExGeneric.GridEX.FirstRow = 0
                                    usrGridExGeneric.GridEX.Row = 0
                                    usrGridExGeneric.GridEX.EnsureVisible(0)
                                End If
                            End If
                        End If

                        ' Puts back the cursor saved before editing rather than forcing the
                        ' default cursor.
                        Cursor.Current = lOldCursor

                    Case Else
                        Exit Sub

                End Select


            End If

        Catch exp As Exception
            LogError.Write(exp, "SubItemEdit")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the duplicate-scan dialog for sub-entity lists and then refreshes the list. Other
    ''' tables do nothing between the suspend and resume calls. Layout and ancillary contact field
    ''' events are suspended for the duration.
    ''' </summary>
    Private Sub ScanforDuplicate()

        Try

            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            Select Case HostTableName

                Case ACTData.ACTTableName.HistoryLog

                Case ACTData.ACTTableName.History

                Case ACTData.ACTTableName.Opportunity

                Case ACTData.ACTTableName.subEntity

                    Dim strLayoutPathFileName As String = String.Empty

                    ' The dialog's layout file depends on the preferences. Shared preferences use
                    ' the shared folder, with the both-view or list-view layout chosen by the
                    ' current splitter mode. Local preferences always use the list-view layout in
                    ' the entity's local folder.
                    If Me.Preferences.SharedPreferences Then
                        If Me.SplitContainerGetViewMode = Gallanex.Common.Utilities.GallanexEnumorators.SplitterMode.GridExAndDetails Then
                            strLayoutPathFileName = Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameBothView
                        Else
                            strLayoutPathFileName = Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameListView
                        End If
                    Else
                        strLayoutPathFileName = Me.Preferences.PreferenceFolderLocal(Me.EntityName) & Me.CurrentGridExLayoutFileNameListView
                    End If

                    ' The dialog works on the "EntityItems" table of the sub-item data set and
                    ' receives the color rules.
                    Dim dlgDuplicates As New Classes.frmScanForDuplicates(Me.HostApplication, Me.HostFramework, Me.EntityManager, Me.oDSEntitySubItems.Tables("EntityItems"), EntityTabMode, Me.Preferences, Me.PreferencesEntity, strLayoutPathFileName, Me.dsColorsRule)

                    If dlgDuplicates.ShowDialog() = DialogResult.OK Then
                        Dim xxxx As String = ""
                    End If
                    dlgDuplicates.Dispose()

                    ' The list is refreshed after the dialog closes, whatever result the dialog
                    ' returned.
                    Me.RefreshList()

            End Select

            ' Layout and ancillary field events are resumed only when the work above completes
            ' without an exception.
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch exp As Exception
            LogError.Write(exp, "SubItemChangeValues")
        End Try


    End Sub

#End Region



End Class
