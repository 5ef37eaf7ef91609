' Shows the custom sub-entity records attached to the current parent entity in a grid, and lets
' the user edit, detach, delete or duplicate them. Each action finds its record through the GUID
' column of a selected grid row. It raises the shared Before/After events so outside handlers can
' react, and the Before events let them cancel. Edit then rebuilds the grid through RefreshUI.
' RefreshUI rebuilds the grid columns and dataset, reloads the children whose ParentEntityID
' matches the current parent, and puts the row position back. It only runs while FormOpen is True,
' and the edit-form open and close handlers switch that flag.
Imports Gallanex.Common.Utilities.LegacyConvert
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Windows.Forms
Imports System.Windows.Forms.Form

Namespace CustomControls

    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

#Region "Variable Declarations and Properties"

        ' Shared Events
        Public Shared Event AfterSaveEvent As EventHandlerEntity
        ''' <summary>
        ''' Because these events are Shared, a handler receives them from every instance of the
        ''' control. The Before events carry args whose Cancel flag is read right after raising, so
        ''' a handler can stop the edit or delete.
        ''' </summary>
        Public Shared Event BeforeEditEvent As EventHandlerEntity
        Public Shared Event AfterEditEvent As EventHandlerEntity
        Public Shared Event BeforeDeleteEvent As EventHandlerEntity
        Public Shared Event AfterDeleteEvent As EventHandlerEntity

        ''' <summary>
        ''' Gates RefreshUI, which exits at once while this is False. The edit-form close handler
        ''' clears it, and the open handler and SubItemEdit set it again.
        ''' </summary>
        Dim FormOpen As Boolean = True

        ''' <summary>
        ''' The delegate is kept in a field so that the same instance added in New can be detached
        ''' by RemoveHandler in CheckForCustomTableName.
        ''' </summary>
        Dim PaintEventHandlerGallanex As New PaintEventHandler(AddressOf PaintEventHandlerGallanexProc)

        ''' <summary>
        ''' Default settings for the control's options. Each instance starts in contact mode,
        ''' applies color rules, uses SQL mode and shows no total row.
        ''' </summary>
        Private _EntityGridMode As GridMode = GridMode.Contact
        Private _RecordGUIDColumnKey As String = String.Empty
        Private _ColorInListColumnKey As String = String.Empty
        Private _OnlyAttachContacts As Boolean = False
        Private _ShowTotalRow As Boolean = False
        Private _ApplyColorRules As Boolean = True
        Private _SQLMode As Boolean = True

        ''' <summary>
        ''' A RichTextBox that lives as long as the control and is passed to RefreshEntityList by
        ''' RefreshList. RefreshUI creates and disposes its own box instead.
        ''' </summary>
        Private RTFTextBox As New RichTextBox

        Private _CustomTable As String = String.Empty
        ''' <summary>
        ''' Starts True so that the first RefreshUI loads the layout files once, then clears it so
        ''' later refreshes skip that cost.
        ''' </summary>
        Private _NeedToLoadLayouts As Boolean = True
        Private _NewButtonText As String = String.Empty
        ''' <summary>
        ''' Every toolbar button starts visible.
        ''' </summary>
        Private _ShowNewButton As Boolean = True
        Private _ShowEditButton As Boolean = True
        Private _ShowRemoveButton As Boolean = True
        Private _ShowDeleteButton As Boolean = True
        Private _ShowColumnsButton As Boolean = True
        Private _ShowFilterButton As Boolean = True
        Private _ShowMathButton As Boolean = True
        Private _ShowSortButton As Boolean = True
        Private _ShowGroupByButton As Boolean = True
        Private _ShowExportButton As Boolean = True
        Private _ShowPrintButton As Boolean = True
        ''' <summary>
        ''' By default a new record takes the parent's contacts, company, groups and opportunities.
        ''' </summary>
        Private _OnNew_AttachContacts As ContactAddMode = ContactAddMode.AttactParentContacts
        Private _OnNew_AttachCompany As CompanyAddMode = CompanyAddMode.AttactParentCompany
        Private _OnNew_AttachGroup As GroupAddMode = GroupAddMode.AttactParentGroups
        Private _OnNew_AttachOpportunity As OpportunityAddMode = OpportunityAddMode.AttactParentOpportunities

#End Region

#Region "Constructor"
        <System.ComponentModel.Category("Data")> _
        <System.ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(System.Drawing.Design.UITypeEditor))> _
        Public Sub New()

            InitializeComponent()

            ' Hooks Paint so that PaintEventHandlerGallanexProc runs on painting until
            ' CheckForCustomTableName removes this same delegate.
            AddHandler Me.Paint, PaintEventHandlerGallanex

        End Sub
#End Region

#Region "Grid Functions"
        ''' <summary>
        ''' Opens the selected row's record for editing and then refreshes the grid. The sequence
        ''' is: look the record up by its GUID, raise BeforeEdit, note LastModified, open the
        ''' editor, look the record up again, raise AfterEdit, raise AfterSave only if the timestamp
        ''' changed, rebuild the grid and reselect the row. It does nothing when no row is selected
        ''' or the GUID matches no record. Any exception is logged and swallowed.
        ''' </summary>
        Public Sub SubItemEdit(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
            Try

                If mGridEX.SelectedItems.Count = 0 Then Exit Sub


                Dim seReload As CustomSubEntityGallanex
                Dim mEventHandlerArgs As CustomEntityItemEventArgs

                ' Get the current entity from ChildEntityManager
                If mGridEX.GetRow(mGridEX.Row) Is Nothing = False Then
                    ' The GUID column's value is turned into text and parsed, so the column may
                    ' hold either a Guid or its string form.
                    seReload = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)

                    ' Verify that we have an entity 
                    If seReload Is Nothing Then Exit Sub

                    ' Setup Event Arguments to handle being canceled
                    mEventHandlerArgs = New CustomEntityItemEventArgs(seReload, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                    ' Raise the EventBeforeEditEvent and allow cancel to stop processing
                    RaiseEvent BeforeEditEvent(seReload, mEventHandlerArgs)

                    ' The row index is captured before the editor opens because RefreshUI rebuilds
                    ' the grid and loses the position.
                    Dim mSelectedIndex As Integer = GridEX_CustomTables.Row

                    If Not mEventHandlerArgs.Cancel Then


                        ' LastModified is read before the edit so it can be compared afterwards.
                        ' Any save in the editor moves it, and that change is what triggers
                        ' AfterSaveEvent below.
                        Dim dtTimeCheck As DateTime = seReload.LastModified


                        Dim mPreferencesNetwork As Gallanex.Common.Classes.CustomControls.Preferences_Impact = Nothing
                        mPreferencesNetwork = New Gallanex.Common.Classes.CustomControls.Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                        ' The editor receives the parent entity, the child manager, the child
                        ' binding source and the grid. It also gets a layout path built from the
                        ' shared preference folder, the child entity name and the current
                        ' "ListView" details layout file.
                        ACTAPPFunctions.CustomSubEntity.SubEntityItemEdit(Me.HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.DefaultPageLoad, GallanexEnumorators.EntityTabMode.CompanyInfo, seReload, EntityManager, _
                            CType(EntityBindingSource.Current, CustomSubEntityGallanex), ChildEntityManager.ManagedEntity.Name, ChildEntityManager, ChildEntityBindingSource, _
                            GridEX_CustomTables, PreferencesEntity, PreferencesNetwork, True, PreferencesNetwork.PreferenceFolderShared & ChildEntityManager.ManagedEntity.Name & "\" & PreferencesNetwork.CurrentDetailsLayoutFileName(ChildEntityManager.ManagedEntity.Name, "ListView"), Nothing)

                        ' The record is read again after the edit so the After events see its
                        ' current state, including a changed LastModified. This is skipped when
                        ' the grid has no current row, and then the earlier instance is used.
                        If mGridEX.Row > -1 Then
                            seReload = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                        End If

                        ' New args are built so that AfterEdit and AfterSave carry the reloaded
                        ' entity instead of the one passed to BeforeEdit.
                        mEventHandlerArgs = New CustomEntityItemEventArgs(seReload, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                        RaiseEvent AfterEditEvent(seReload, mEventHandlerArgs)


                        ' Check to see if the entity was saved and if so override the default save
                        ' so that we can add the changes
                        If dtTimeCheck <> seReload.LastModified Then
                            RaiseEvent AfterSaveEvent(seReload, mEventHandlerArgs)
                        End If


                        ' Rebind Grid
                        FormOpen = True
                        ' FormOpen was set True just before this call because RefreshUI returns at
                        ' once while it is False, for example after the edit-form close handler
                        ' cleared it.
                        RefreshUI(EntityBindingSource)


                        ' For example, with row 3 saved and 5 rows after the refresh, row 3 is
                        ' selected again. If the assignment throws, it is ignored and the grid
                        ' keeps whatever row it has.
                        If GridEX_CustomTables.RowCount >= mSelectedIndex Then
                            Try
                                GridEX_CustomTables.Row = mSelectedIndex
                            Catch exSelectedIndex As Exception
                                ' Do Nothing
                            End Try
                        End If


                    End If


                End If


            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:Edit")
            End Try


        End Sub

        ''' <summary>
        ''' Detaches the selected records from their parent without deleting them. It clears each
        ''' record's ParentEntityID and ParentEntityName fields and calls Update. Since
        ''' GetEntityList filters on ParentEntityID, a detached record no longer appears in this
        ''' grid. Returns True when something was detached. Returns False on an empty selection,
        ''' when the user answers No, or on an exception, which is logged.
        ''' </summary>
        Public Function SubItemRemove(ByVal mGridEX As Janus.Windows.GridEX.GridEX) As Boolean

            Try

                If mGridEX.SelectedItems.Count = 0 Then Return False

                ' This check runs on GridEX_CustomTables, while the empty-selection test above
                ' runs on the grid passed in.
                If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow Is Nothing = False Then


                    ' Local Object for BEGIN
                    Dim seRemove As CustomSubEntityGallanex


                    Select Case GridEX_CustomTables.SelectedItems.Count

                        Case 0
                            ' In a Boolean function, Return Nothing gives False.
                            Return Nothing
                        Case 1

                            ' Button2 (No) is the default button, so pressing Enter does not
                            ' detach.
                            If MessageBox.Show("Are you sure you want to remove this " & ChildEntityManager.ManagedEntity.DisplayName & " record?", _
                                "Gallanex.UI.Impact.v5", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                                seRemove = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                If seRemove Is Nothing = False Then

                                    ' The field descriptors are looked up by their alias. A field
                                    ' whose descriptor is not found is left as it is, but Update
                                    ' still runs.
                                    Dim mParentEntityIDDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                    If mParentEntityIDDescriptor Is Nothing = False Then mParentEntityIDDescriptor.SetValue(seRemove, "")

                                    Dim mParentEntityNameDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                    If mParentEntityNameDescriptor Is Nothing = False Then mParentEntityNameDescriptor.SetValue(seRemove, "")
                                    seRemove.Update()
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If


                        Case Else

                            ' Multi-row detach uses the same steps as the single-row case,
                            ' repeated for each selected item.
                            Dim mTotalRows As Integer = GridEX_CustomTables.SelectedItems.Count
                            Dim mMessage As String = "Are you sure you want to remove these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?"

                            If MessageBox.Show(mMessage, _
                                "Gallanex.UI.Impact.v5", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                                Dim mError As Boolean = False

                                ' Here the GUID column value is cast straight to Guid instead of
                                ' being parsed from text as in the single-row case.
                                For Each selectedrow As GridEXSelectedItem In GridEX_CustomTables.SelectedItems

                                    seRemove = CustomSubEntity.GetCustomSubEntityByGuid(CType(selectedrow.GetRow().DataRow.item(RecordGUIDColumnKey), Guid), ChildEntityManager)
                                    If seRemove Is Nothing = False Then

                                        Dim mParentEntityIDDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                        If mParentEntityIDDescriptor Is Nothing = False Then mParentEntityIDDescriptor.SetValue(seRemove, "")

                                        Dim mParentEntityNameDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                        If mParentEntityNameDescriptor Is Nothing = False Then mParentEntityNameDescriptor.SetValue(seRemove, "")
                                        seRemove.Update()
                                        ' mError becomes True once any record has been updated and
                                        ' never goes back to False. So the loop stops early only
                                        ' when the first selected row finds no record, and the
                                        ' method returns True after at least one detach.
                                        mError = True
                                    End If

                                    ' Lets the UI process pending messages between records, so the
                                    ' window stays responsive over a long selection.
                                    Application.DoEvents()

                                    If Not mError Then
                                        Exit For
                                    End If

                                Next
                                Return mError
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
        ''' Permanently deletes the selected records through SubEntityItemDelete. For each record it
        ''' raises BeforeDelete, which may cancel, and raises AfterDelete only after a successful
        ''' delete. A single-row cancel leaves the function through Exit Function, returning False.
        ''' A single-row GUID that matches no record falls through to the final Return False.
        ''' </summary>
        Public Function SubItemDelete(ByVal mGridEX As Janus.Windows.GridEX.GridEX) As Boolean

            Try

                If mGridEX.SelectedItems.Count = 0 Then Return False

                If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow Is Nothing = False Then


                    ' Local Object for BEGIN
                    Dim seDelete As CustomSubEntityGallanex


                    Select Case GridEX_CustomTables.SelectedItems.Count

                        Case 0
                            Return Nothing
                        Case 1

                            ' The prompt warns that deleting cannot be undone, and Button2 (No) is
                            ' the default answer.
                            If MessageBox.Show("Are you sure you want to delete this " & ChildEntityManager.ManagedEntity.DisplayName & " record?" & ControlChars.Cr & ControlChars.Cr & "Deleting cannot be undone.", _
                                "Gallanex.UI.Impact.v5", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                                seDelete = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                If seDelete Is Nothing = False Then

                                    ' The second argument is Nothing here, while edit passes the
                                    ' current parent. Handlers of the delete events therefore get
                                    ' no parent object in the args.
                                    Dim mEventHandlerArgs As New CustomEntityItemEventArgs(seDelete, Nothing, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                    ' Shared Events 
                                    RaiseEvent BeforeDeleteEvent(seDelete, mEventHandlerArgs)
                                    If mEventHandlerArgs.Cancel Then Exit Function

                                    Dim mReturn As Boolean = False
                                    ' SubEntityItemDelete works on ChildEntityBindingSource, the
                                    ' source set up by the most recent GetEntityList.
                                    mReturn = CustomSubEntity.SubEntityItemDelete(Me.ChildEntityBindingSource, seDelete)

                                    If mReturn Then RaiseEvent AfterDeleteEvent(seDelete, mEventHandlerArgs)

                                    Return mReturn

                                End If
                            Else
                                Return False
                            End If

                        Case Else

                            Dim mTotalRows As Integer = GridEX_CustomTables.SelectedItems.Count
                            Dim mMessage As String = "Are you sure you want to delete these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?" & ControlChars.Cr & ControlChars.Cr & "Deleting cannot be undone."

                            If MessageBox.Show(mMessage, _
                                "Gallanex.UI.Impact.v5", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                                ' mError holds the result of the latest delete that was attempted.
                                ' mFailed turns True when a delete returns False, and the loop
                                ' stops at the end of that pass.
                                Dim mError As Boolean = False
                                Dim mFailed As Boolean = False

                                For Each selectedrow As GridEXSelectedItem In GridEX_CustomTables.SelectedItems

                                    seDelete = CustomSubEntity.GetCustomSubEntityByGuid(CType(selectedrow.GetRow().DataRow.item(RecordGUIDColumnKey), Guid), ChildEntityManager)
                                    If seDelete Is Nothing = False Then


                                        Dim mEventHandlerArgs As New CustomEntityItemEventArgs(seDelete, Nothing, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                        ' Shared Events 
                                        RaiseEvent BeforeDeleteEvent(seDelete, mEventHandlerArgs)
                                        ' A cancelled row is skipped and mError keeps its previous
                                        ' value.
                                        If Not mEventHandlerArgs.Cancel Then

                                            ' For example, if three rows are selected and the
                                            ' second delete fails, the loop stops there and the
                                            ' method returns False even though the first record is
                                            ' gone.
                                            mError = CustomSubEntity.SubEntityItemDelete(Me.ChildEntityBindingSource, seDelete)
                                            If mError Then RaiseEvent AfterDeleteEvent(seDelete, mEventHandlerArgs)
                                            mFailed = Not mError

                                        End If


                                    End If
                                    Application.DoEvents()

                                    If mFailed Then
                                        Exit For
                                    End If
                                Next
                                ' The value returned is the result of the last delete attempted.
                                ' If every row was cancelled or matched no record, it is False.
                                Return mError
                            Else
                                Return False
                            End If

                    End Select
                End If


            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:SubItemDelete")
            End Try

            Return False

        End Function

        ''' <summary>
        ''' Copies the selected row's record through SubEntityItemDuplicate, which gets the child
        ''' binding source, the manager and both preference objects. It does nothing when there is
        ''' no selection or no matching record. Errors are logged.
        ''' </summary>
        Public Sub SubItemDuplicate(ByVal mGridEX As Janus.Windows.GridEX.GridEX)


            Try
                If mGridEX.SelectedItems.Count = 0 Then Exit Sub

                Dim seCopy As CustomSubEntityGallanex

                ' Get the current entity from ChildEntityManager
                If mGridEX.GetRow(mGridEX.Row) Is Nothing = False Then

                    seCopy = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString), ChildEntityManager)
                    If seCopy Is Nothing = False Then

                        ACTAPPFunctions.CustomSubEntity.SubEntityItemDuplicate(Me.HostApplication, HostFramework, seCopy, ChildEntityBindingSource, ChildEntityManager, PreferencesNetwork, PreferencesEntity, True, True)

                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:Duplicate")
            End Try


        End Sub

#End Region

#Region "Form Functions and Events"
        ''' <summary>
        ''' In the designer, this asks which custom table to show when ACTCustomTable is empty, and
        ''' stores "(blank)" if the dialog is cancelled. It then covers the control with a docked
        ''' ListBox that shows the table name and disables the command bar. At run time it only
        ''' detaches the paint hook.
        ''' </summary>
        Public Sub CheckForCustomTableName()
            Try

                ' The paint hook is detached first, so later paints no longer reach
                ' PaintEventHandlerGallanexProc.
                RemoveHandler Me.Paint, PaintEventHandlerGallanex

                If Me.DesignMode And ACTCustomTable = String.Empty Then
                    Dim mEntitySelect As New frmEntitySelect(CType(HostApplication, Act.UI.ActApplication), HostFramework, Nothing)
                    If mEntitySelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' GetSelectedViewName is called on the frmEntitySelect type, not on the
                        ' mEntitySelect instance that was shown.
                        ACTCustomTable = frmEntitySelect.GetSelectedViewName()
                    Else
                        ACTCustomTable = "(blank)"
                    End If
                End If

                If Me.DesignMode Then
                    Dim mListBox As New ListBox
                    mListBox.Items.Add(ACTCustomTable)
                    Me.Controls.Add(mListBox)
                    mListBox.Dock = DockStyle.Fill
                    mListBox.Visible = True
                    mListBox.BringToFront()
                    UiCommandBarAttach.Enabled = False
                End If

            Catch ex As Exception
                LogError.Write(ex, "CheckForCustomTableName")
            End Try
        End Sub

        ' Validate and save all pending changes on grids bound to entities
        Public Sub MyBase_Validating() Handles Me.Validating

            ' Layouts are saved without a prompt each time the control validates. Any exception is
            ' discarded, so a failed save never blocks validation or the focus change.
            Try

                ' Save the Changes to the Layouts
                Savelayouts(False)

            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' Has the standard EventHandler signature, so it can be attached to a change event. The
        ''' event sender is passed to RefreshUI, which does not use it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Only has effect when this control sits on a frmSubEntityItemEditGallanex. When the form
        ''' that closes edits the same entity as EntityManager (names compared without regard to
        ''' case), it clears FormOpen so that later refreshes are skipped.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexClose(ByVal sender As Object, ByVal e As System.EventArgs)

            Try
                If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                    If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                        FormOpen = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:CheckForCustomTableName")

            End Try

        End Sub

        ''' <summary>
        ''' This is the counterpart of the close handler. When a matching edit form opens, it sets
        ''' FormOpen again and rebuilds the grid at once.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As System.EventArgs)

            Try
                If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                    If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                        FormOpen = True
                        RefreshUI(Nothing)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:frmSubEntityItemEditGallanexOpen")

            End Try

        End Sub

        ''' <summary>
        ''' Rebuilds the grid from scratch. It checks its gates, loads layouts once and preferences
        ''' each time, commits and saves the row position, and clears the binding and dataset rows.
        ''' It then recreates columns from the child entity's field descriptors, reloads the
        ''' filtered child list, fills the dataset, restores the row and recalculates totals. With
        ''' no EntityManager or ChildEntityManager, the grid and command bar are disabled.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                ' Check to see if the parent form is a subeentity
                If Not TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                    Dim mControl As usrSubEntityItemEditGallanex
                    ' When the control is not on a sub-entity edit form, it looks for a
                    ' usrSubEntityItemEditGallanex on the parent form. If that control's splitter
                    ' is closed, the refresh is skipped because the grid is not on view.
                    mControl = CType(ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", ParentForm), usrSubEntityItemEditGallanex)

                    If mControl IsNot Nothing AndAlso mControl.SplitContainerViewMode = GallanexEnumorators.SplitterMode.Close Then
                        Exit Sub
                    End If

                End If


                If FormOpen = False Then
                    Exit Sub
                End If

                ' Check to see if we have entities. We should because this is custom records 
                If EntityManager Is Nothing Or ChildEntityManager Is Nothing Then
                    Me.GridEX_CustomTables.Enabled = False
                    Me.UiCommandBarAttach.Enabled = False

                    Exit Sub
                End If


                ' Needed or the app will slow way down
                If _NeedToLoadLayouts Then
                    _NeedToLoadLayouts = False
                    LoadLayouFiles()
                End If
                ' Preferences are reloaded on every refresh, unlike the layout files.
                LoadPreferences()

                Dim RowLocation As Integer
                ' The row is saved before the reset to -3 below, so it holds the user's position
                ' and not the reset value.
                RowLocation = GridEX_CustomTables.Row

                ' We found that Janus was having issues if we did not update row every time
                If GridEX_CustomTables.Row <> -3 Then
                    ' UpdateData commits any pending cell edit before the data source is removed.
                    ' When Row is already -3, both steps are skipped.
                    GridEX_CustomTables.UpdateData()
                    GridEX_CustomTables.Row = -3
                End If

                ' First Clean uo
                GridEX_CustomTables.DataSource = Nothing
                GridEX_CustomTables.SetDataBinding(Nothing, "")
                ' The dataset rows are cleared before the columns are added again, so old rows do
                ' not mix with the new column set.
                oDSsubItems.Tables(0).Rows.Clear()

                ' We want this to be Set Data Binding
                Dim mCustomEntityDescriptor As CustomEntityDescriptor = Nothing

                mCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ChildEntityManager.ManagedEntity.Name)

                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEX_CustomTables, ChildEntityManager, False, False)

                ' The dataset table receives columns that match the descriptors added to the grid,
                ' so RefreshEntityList can fill rows the grid can show.
                ACTAPPFunctions.CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSsubItems.Tables(0), ChildEntityManager)

                GetEntityList()

                ' If GetEntityList left ChildEntityList empty, for example because no parent is
                ' current, the grid stays empty and the old list is not used.
                If ChildEntityList IsNot Nothing Then

                    ' A temporary RichTextBox is disposed by Using once the fill is done. It is
                    ' kept apart from the RTFTextBox field that RefreshList uses.
                    Using mRichTextBox As New System.Windows.Forms.RichTextBox

                        RefreshEntityList(GridEX_CustomTables, Nothing, ChildEntityManager, oDSsubItems, ChildEntityList, mRichTextBox)

                    End Using

                End If

                Try
                    If RowLocation <> -1 Then


                        ' For example, a saved row 4 is restored only when at least 4 rows came
                        ' back. Errors from setting Row are ignored.
                        If GridEX_CustomTables.RowCount >= RowLocation Then
                            GridEX_CustomTables.Row = RowLocation
                        End If
                        RowLocation = -1
                    End If
                Catch ex As Exception

                End Try



                ' Totals are recalculated last, so they reflect the rows just loaded.
                RefreshMath()

            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:RefreshUI")
            End Try

        End Sub

        ''' <summary>
        ''' Loads the children of the current parent, sorted the way the grid is sorted. The filter
        ''' is ParentEntityID equal to the parent's ID as text, which is the field SubItemRemove
        ''' clears. It exits without change when there is no current parent. Each call replaces
        ''' ChildEntityBindingSource with a new BindingSource over the new list.
        ''' </summary>
        Public Sub GetEntityList()
            Try

                If EntityBindingSource Is Nothing OrElse EntityBindingSource.Current Is Nothing Then Exit Sub

                Dim mSortCriteria As Act.Shared.Collections.SortCriteria() = CustomSubEntity.GetSortCriteriaFromGridEx(GridEX_CustomTables, ChildEntityManager)
                Dim mFilter As Act.Framework.IFilterCriteria() = {CustomSubEntity.FilterCriteria(ChildEntityManager, "ParentEntityID", Act.Framework.ComparisonFilterCriteria.Operation.Equal, EntityBindingSource.Current.ID.ToString)}
                ChildEntityList = CustomSubEntity.GetEntityList(ChildEntityManager, mSortCriteria, mFilter)
                If ChildEntityList.Count = 0 Then

                End If

                ' The delete calls read this source later, so it always matches the latest loaded
                ' list.
                ChildEntityBindingSource = New System.Windows.Forms.BindingSource
                ChildEntityBindingSource.DataSource = ChildEntityList

            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:GetEntityList")

            End Try
        End Sub

#End Region

#Region "Refresh Methods"
        ''' <summary>
        ''' The signature matches BackgroundWorker.DoWork: the worker gets the progress and its
        ''' cancellation ends the fill. The list is filled with RTFTextBox, the field instance.
        ''' </summary>
        Public Sub RefreshList(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)

            Try
                ' The grid, dataset and list are shared with RefreshUI, so the list can change
                ' while the fill enumerates it.
                RefreshEntityList(GridEX_CustomTables, worker, ChildEntityManager, oDSsubItems, ChildEntityList, RTFTextBox)
                ' Cancellation is only checked after the fill returns. Any stop before then is up
                ' to RefreshEntityList, which receives the worker.
                If worker IsNot Nothing AndAlso e IsNot Nothing AndAlso worker.CancellationPending Then e.Cancel = True
            Catch ex As Exception
                ' The "Collection was modified" exception, thrown when the list changes during
                ' enumeration, is ignored and not logged. Every other exception is logged.
                If ex.Message = "Collection was modified; enumeration operation may not execute." Then
                Else
                    LogError.Write(ex, "RefreshList")
                End If
            End Try


        End Sub

#End Region

#Region "Entity Events"

        Public Sub EntityIsDirty(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        End Sub

#End Region
    End Class
End Namespace
