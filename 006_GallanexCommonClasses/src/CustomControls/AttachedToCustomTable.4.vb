' This partial class is a user control that shows the child custom-entity records linked to the
' current parent in a Janus GridEX grid, and lets the user detach, delete or duplicate them. The
' constructor hooks the Paint event, and the first paint unhooks it, loads settings and calls
' RefreshUI. RefreshUI checks the hosting form, the FormOpen flag and both entity managers, then
' rebinds the grid to a freshly built dataset and restores the previous row position. The open and
' close handlers for frmSubEntityItemEditGallanex toggle FormOpen, which turns refreshing on and
' off. Delete raises EventBeforeDelete and EventAfterDelete around the actual delete, and
' Validating saves the layouts.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports DevExpress.XtraTreeList.Columns
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ACTDataFunctions
Imports Gallanex.Common.Utilities.ACTFunctions
Imports Gallanex.Common.Utilities.ApplicationFunctions
Imports Gallanex.Common.Utilities.ColumnChooserFunctions
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.InvDates
Imports Gallanex.Common.Utilities.LayoutFunctions
Imports Gallanex.Common.Utilities.ToolbarFunctions
Imports Gallanex.Common.Utilities.UIFunctions
Imports Gallanex.UI.Designer
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule

Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable


#Region "Private - Public Declarations"
    Dim ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode = GallanexEnumorators.ApplicationMode.Act
#End Region


#Region "New"
    ''' <summary>
    '''     Constructor.
    ''' </summary>
    Private PaintEventHandlerGallanex As New PaintEventHandler(AddressOf CheckForCustomTableName)
    <Category("Data")>
    <Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(System.Drawing.Design.UITypeEditor))>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Setup is deferred to the first paint rather than done here, so that properties assigned
        ' after construction, such as ACTCustomTable, are already set when LoadSettings and
        ' RefreshUI run.
        AddHandler Paint, PaintEventHandlerGallanex
        tracefile.Write("New")
    End Sub
#End Region
#Region "Validate"
    ''' <summary>
    ''' Layouts are saved each time the control validates. Any exception is discarded and the event
    ''' is never cancelled, so the focus change always goes ahead.
    ''' </summary>
    Public Sub MyBase_Validating() Handles Me.Validating
        Try
            Savelayouts(False)
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Detaches the selected child records rather than deleting them. It blanks the ParentEntityID
    ''' and ParentEntityName fields, found by alias, and calls Update on each record. It returns
    ''' True if a record was detached. It returns False on no selection, a declined prompt, a record
    ''' that cannot be found, or an exception, which is logged.
    ''' </summary>
    Public Function SubItemRemove(ByVal mGridEX As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            If mGridEX.SelectedItems.Count = 0 Then Return False
            If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow IsNot Nothing Then
                ' The branch is chosen by the selection count of GridEX_CustomTables, although the
                ' early exit above tests the mGridEX argument. Case 0 does nothing and ends at the
                ' final Return False.
                Select Case GridEX_CustomTables.SelectedItems.Count
                    Case 0
                    Case 1
                        If MessageBox.Show("Are you sure you want to remove this " & ChildEntityManager.ManagedEntity.DisplayName & " record?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            ' In the single-record path the GUID is taken from the current row of
                            ' mGridEX. Parsing the cell text accepts either a Guid or a string
                            ' value.
                            Dim subEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString), ChildEntityManager)
                            If subEntity IsNot Nothing Then
                                Dim parentIdField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                ' A descriptor missing from the entity manager is skipped, and
                                ' Update still runs, so a record lacking one of the two fields is
                                ' only partly detached.
                                If parentIdField IsNot Nothing Then parentIdField.SetValue(subEntity, "")
                                Dim parentNameField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                If parentNameField IsNot Nothing Then parentNameField.SetValue(subEntity, "")
                                subEntity.Update()
                                Return True
                            End If
                        Else
                            Return False
                        End If
                    Case Else
                        Dim selectedCount As Integer = GridEX_CustomTables.SelectedItems.Count
                        Dim message As String = "Are you sure you want to remove these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?"
                        If MessageBox.Show(message, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim removed As Boolean = False
                            For Each selectedItem As GridEXSelectedItem In GridEX_CustomTables.SelectedItems
                                ' Unlike the single-record path, the cell value is converted
                                ' directly to Guid rather than parsed from its text.
                                Dim rowGuid As Guid = selectedItem.GetRow.DataRow.item(RecordGUIDColumnKey)
                                Dim rowEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(rowGuid, ChildEntityManager)
                                If rowEntity IsNot Nothing Then
                                    Dim parentIdField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                    If parentIdField IsNot Nothing Then parentIdField.SetValue(rowEntity, "")
                                    Dim parentNameField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                    If parentNameField IsNot Nothing Then parentNameField.SetValue(rowEntity, "")
                                    rowEntity.Update()
                                    removed = True
                                End If
                                Application.DoEvents()
                                ' removed is never reset, so once one row has been detached the
                                ' loop runs to the end. If the first row's entity is not found,
                                ' the loop stops there and returns False.
                                If Not removed Then
                                    Exit For
                                End If
                            Next
                            Return removed
                        End If
                        Return False
                End Select
            End If
        Catch ex As Exception
            ' After logging, control falls through to the Return False below.
            LogError.Write(ex, "usrGridExControl:SubItemRemove")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Permanently deletes the selected child records through CustomSubEntity.SubEntityItemDelete.
    ''' EventBeforeDelete is raised first, and a handler can set Cancel to skip a record.
    ''' EventAfterDelete is raised only for a successful delete.
    ''' </summary>
    Public Function SubItemDelete(ByVal mGridEX As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            If mGridEX.SelectedItems.Count = 0 Then Return False
            If GridEX_CustomTables.GetRow(GridEX_CustomTables.Row).DataRow IsNot Nothing Then
                Select Case GridEX_CustomTables.SelectedItems.Count
                    Case 0
                    Case 1
                        If MessageBox.Show("Are you sure you want to delete this " & ChildEntityManager.ManagedEntity.DisplayName & " record?" & vbCr & vbCr & "Deleting cannot be undone.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim subEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                            If subEntity IsNot Nothing Then
                                ' The args carry the entity, its entity name, the manager, binding
                                ' source, grid and preferences, so handlers have the full context.
                                ' The same args object goes to both events, so anything a
                                ' before-handler sets is visible to the after-handler.
                                Dim args As New CustomEntityItemEventArgs(subEntity, Nothing, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                RaiseEvent EventBeforeDelete(subEntity, args)
                                ' A cancelled or missing record falls out of the Select and
                                ' returns False at the end of the function.
                                If Not args.Cancel Then
                                    Dim deleted As Boolean = False
                                    ' The delete goes through ChildEntityBindingSource, while the
                                    ' event args carry EntityBindingSource.
                                    deleted = CustomSubEntity.SubEntityItemDelete(ChildEntityBindingSource, subEntity)
                                    If deleted Then
                                        RaiseEvent EventAfterDelete(subEntity, args)
                                    End If
                                    Return deleted
                                End If
                            End If
                        Else
                            Return False
                        End If
                    Case Else
                        Dim selectedCount As Integer = GridEX_CustomTables.SelectedItems.Count
                        Dim message As String = "Are you sure you want to delete these " & GridEX_CustomTables.SelectedItems.Count.ToString & " " & ChildEntityManager.ManagedEntity.DisplayName & " records?" & vbCr & vbCr & "Deleting cannot be undone."
                        If MessageBox.Show(message, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim deleted As Boolean = False
                            Dim failed As Boolean = False
                            For Each selectedItem As GridEXSelectedItem In GridEX_CustomTables.SelectedItems
                                Dim rowEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(selectedItem.GetRow.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                If rowEntity IsNot Nothing Then
                                    Dim args As New CustomEntityItemEventArgs(rowEntity, Nothing, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, GridEX_CustomTables, PreferencesEntity)
                                    RaiseEvent EventBeforeDelete(rowEntity, args)
                                    If Not args.Cancel Then
                                        deleted = CustomSubEntity.SubEntityItemDelete(ChildEntityBindingSource, rowEntity)
                                        If deleted Then
                                            RaiseEvent EventAfterDelete(rowEntity, args)
                                        End If
                                        failed = Not deleted
                                    End If
                                End If
                                Application.DoEvents()
                                ' deleted holds the result of the latest delete that was
                                ' attempted. A row that is skipped or cancelled keeps the previous
                                ' value, and the loop stops only at the first failed delete.
                                If failed Then
                                    Exit For
                                End If
                            Next
                            ' Example: with three rows where the first deletes, the second is
                            ' cancelled and the third deletes, the result is True. If every row is
                            ' cancelled, the result is False.
                            Return deleted
                        End If
                        Return False
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:SubItemDelete")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Duplicates only the current row of mGridEX, even when several rows are selected. Nothing
    ''' happens if the row or its entity cannot be found, and errors are logged.
    ''' </summary>
    Public Sub SubItemDuplicate(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            If mGridEX.SelectedItems.Count = 0 Then Exit Sub
            If mGridEX.GetRow(mGridEX.Row) IsNot Nothing Then
                Dim subEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString), ChildEntityManager)
                If subEntity IsNot Nothing Then
                    CustomSubEntity.SubEntityItemDuplicate(HostApplication, HostFramework, subEntity, ChildEntityBindingSource, ChildEntityManager, PreferencesNetwork, PreferencesEntity, True, True)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:Duplicate")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once from the first paint, because it unhooks its own handler before doing anything
    ''' else. In design mode it overlays a docked ListBox showing the configured table name and
    ''' disables the attach toolbar. LoadSettings and RefreshUI run in both modes.
    ''' </summary>
    Public Sub CheckForCustomTableName()
        Try
            RemoveHandler Paint, PaintEventHandlerGallanex
            If DesignMode Then
                Dim tableNameList As New ListBox
                tableNameList.Items.Add(ACTCustomTable)
                Controls.Add(tableNameList)
                tableNameList.Dock = DockStyle.Fill
                tableNameList.Visible = True
                tableNameList.BringToFront()
                UiCommandBarAttach.Enabled = False
            End If
            LoadSettings()
            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "CheckForCustomTableName")
        End Try
    End Sub

    Public Sub EntityIsDirty(sender As Object, e As CustomEntityItemEventArgs)
    End Sub

    ''' <summary>
    ''' The sender is forwarded, but the RefreshUI overload does not read it.
    ''' </summary>
    Private Sub EntityChanged(sender As Object, e As EventArgs)
        tracefile.Write("EntityChanged")
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' FormOpen is cleared only when this control sits on an edit form and the closing form's
    ''' entity name matches the managed entity name, compared case-insensitively through ToUpper.
    ''' </summary>
    Private Sub frmSubEntityItemEditGallanexClose(sender As Object, e As EventArgs)
        Try
            If TypeOf ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    FormOpen = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedToCustomTable:CheckForCustomTableName")
        End Try
    End Sub

    Private Sub frmSubEntityItemEditGallanexOpen(sender As Object, e As EventArgs)
        Try
            If TypeOf ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    ' RefreshUI returns early while FormOpen is False, so the flag is set first
                    ' and an explicit refresh follows to load the grid.
                    FormOpen = True
                    RefreshUI(Nothing)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedToCustomTable:frmSubEntityItemEditGallanexOpen")
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point; it passes EntityBindingSource as the sender.
    ''' </summary>
    Public Sub RefreshUI()
        RefreshUI(EntityBindingSource)
    End Sub

    ''' <summary>
    ''' A shorter refresh path. Compared with RefreshUI it does not re-enable the grid and toolbar,
    ''' keep the row position or call RefreshMath, and it swallows exceptions without logging them.
    ''' </summary>
    Private Overloads Sub xxxRefreshUI(ByVal sender As Object)
        Try
            If TypeOf ParentForm Is frmSubEntityItemEditGallanex = False Then
                Dim usrEdit As usrSubEntityItemEditGallanex = ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", ParentForm)
                If usrEdit IsNot Nothing Then
                    If usrEdit.SplitContainerViewMode = GallanexEnumorators.SplitterMode.Right Then
                        Exit Sub
                    End If
                End If
            End If
            If FormOpen = False Then
                Exit Sub
            End If
            If EntityManager Is Nothing Or ChildEntityManager Is Nothing Then
                GridEX_CustomTables.Enabled = False
                UiCommandBarAttach.Enabled = False
                Exit Sub
            End If
            If _NeedToLoadLayouts Then
                _NeedToLoadLayouts = False
                LoadLayouFiles()
            End If
            oDSsubItems = GetCustomDataSetUnified("")
            SetGridExDataBinding()
            GetEntityList()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
#Region "Private - Public Declarations"
    ''' <summary>
    ''' Starts True, so the grid refreshes on any host form. Only the open and close handlers for
    ''' the edit form change it.
    ''' </summary>
    Dim FormOpen As Boolean = True
    ''' <summary>
    '''     The log file.
    ''' </summary>
    Friend tracefile As New LogFile(True, True, JustFileNameNoExt(System.Reflection.Assembly.GetExecutingAssembly.Location))
    Dim SQLCurrentSelect As String = String.Empty
    Dim SQLCurrentFrom As String = String.Empty
    Dim SQLCurrentWhere As String = String.Empty
    Dim SQLGroupBy As String = String.Empty
    Dim SQLCurrentOrder As String = String.Empty
    ''' <summary>
    ''' Defaults to DataRelations.
    ''' </summary>
    Public EntityDataMode As GallanexEnumorators.EntityDataMode = GallanexEnumorators.EntityDataMode.DataRelations
#End Region
    ''' <summary>
    ''' Order matters here. The guards come first, then a one-time layout load, then pending edits
    ''' are committed and the position is saved, then the grid is rebound, the position restored and
    ''' RefreshMath runs. Exceptions are logged.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try


            ' When the control is not itself inside the edit form, it looks for a
            ' usrSubEntityItemEditGallanex on the parent form. While that control's splitter is in
            ' Right mode, the refresh is skipped.
            If TypeOf ParentForm Is frmSubEntityItemEditGallanex = False Then
                Dim usrEdit As usrSubEntityItemEditGallanex = ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", ParentForm)
                If usrEdit IsNot Nothing Then
                    If usrEdit.SplitContainerViewMode = GallanexEnumorators.SplitterMode.Right Then
                        Exit Sub
                    End If
                End If
            End If
            If FormOpen = False Then
                Exit Sub
            End If
            ' Both managers are needed to build the dataset. The grid and toolbar are disabled
            ' while either is missing and are re-enabled once both exist.
            If EntityManager Is Nothing Or ChildEntityManager Is Nothing Then
                GridEX_CustomTables.Enabled = False
                UiCommandBarAttach.Enabled = False
                Exit Sub
            Else
                GridEX_CustomTables.Enabled = True
                UiCommandBarAttach.Enabled = True
            End If
            ' The flag is cleared before loading, so a load that throws is not retried on later
            ' refreshes.
            If _NeedToLoadLayouts Then
                _NeedToLoadLayouts = False
                LoadLayouFiles()
            End If
            Dim currentRow As Integer = GridEX_CustomTables.Row
            Dim currentFirstRow As Integer = GridEX_CustomTables.FirstRow
            ' UpdateData commits pending cell edits before the row is moved and the data source
            ' replaced, so those edits are not lost on rebinding.
            If GridEX_CustomTables.Row <> -3 Then
                GridEX_CustomTables.UpdateData()
                GridEX_CustomTables.Row = -3
            End If
            GetEntityList()
            ' The grid is rebound only when GetEntityList produced a child list. Otherwise the old
            ' binding stays.
            If ChildEntityList IsNot Nothing Then
                tracefile.Write("RefreshUI")
                ' Clearing DataSource first detaches the grid from the old dataset before the new
                ' one is built.
                GridEX_CustomTables.DataSource = Nothing
                oDSsubItems = New DataSet
                oDSsubItems = GetCustomDataSetUnified("")
                If oDSsubItems IsNot Nothing Then
                    SetGridExDataBinding()
                End If
            End If
            Try
                ' Example: the user was on row 5 and the new data has 10 rows, so both the top row
                ' and row 5 are restored. If only 3 rows remain, or the saved row was negative,
                ' the grid moves to row 0 and scrolls it into view. With 0 rows the position is
                ' left alone.
                If GridEX_CustomTables.RowCount > currentRow And currentRow > -1 And GridEX_CustomTables.RowCount > 0 Then
                    GridEX_CustomTables.FirstRow = currentFirstRow
                    GridEX_CustomTables.Row = currentRow
                Else
                    If GridEX_CustomTables.RowCount <> 0 Then
                        GridEX_CustomTables.FirstRow = 0
                        GridEX_CustomTables.Row = 0
                        GridEX_CustomTables.EnsureVisible(0)
                    End If
                End If
            Catch ex2 As Exception
            End Try
            RefreshMath()
            Application.DoEvents()
        Catch ex As Exception
            LogError.Write(ex, "AttachedToCustomTable:RefreshUI")
        End Try
    End Sub

#Region "Public Properties"
    Dim _EntityGridMode As GridMode = GridMode.Contact

    Dim _RecordGUIDColumnKey As String = String.Empty
    Dim _ColorInListColumnKey As String = String.Empty

    Dim _OnlyAttachContacts As Boolean = False

    Dim _ShowTotalRow As Boolean = False

    Dim _ApplyColorRules As Boolean = True
    Dim _SQLMode As Boolean = True
#End Region
    Dim RTFTextBox As New RichTextBox()

    Dim StartUpConnectString As String = String.Empty

    Dim _RunDesignerWizard As Boolean = False

    ''' <summary>
    ''' As a field without an As clause it is typed Object, so its members are late-bound. The form
    ''' is created when the control is constructed.
    ''' </summary>
    Dim oProgressBar = New frmProgressBarwithTitle()

    Dim _CustomTable As String = String.Empty


    ''' <summary>
    ''' Starts True, so the first refresh that passes the guards loads the layout files once.
    ''' </summary>
    Dim _NeedToLoadLayouts As Boolean = True
    Dim _NewButtonText As String = String.Empty

    Dim _photoField As String = String.Empty



    ''' <summary>
    ''' Toolbar and button visibility settings, all shown by default.
    ''' </summary>
    Dim _ShowToolbar As Boolean = True
    Dim _ShowNewButton As Boolean = True
    Dim _ShowEditButton As Boolean = True
    Dim _ShowRemoveButton As Boolean = True
    Dim _ShowDeleteButton As Boolean = True
    Dim _ShowColumnsButton As Boolean = True
    Dim _ShowFilterButton As Boolean = True
    Dim _ShowMathButton As Boolean = True
    Dim _ShowSortButton As Boolean = True
    Dim _ShowGroupByButton As Boolean = True
    Dim _ShowExportButton As Boolean = True
    Dim _ShowPrintButton As Boolean = True
    Dim _ShowMultipleButton As Boolean = True

    Dim _ShowPhotoButton As Boolean = True
    ''' <summary>
    ''' Defaults for what a new record is linked to; each is the AttactParent value of its enum.
    ''' </summary>
    Dim _OnNew_AttachContacts As ContactAddMode = ContactAddMode.AttactParentContacts

    Dim _OnNew_AttachCompany As CompanyAddMode = CompanyAddMode.AttactParentCompany

    Dim _OnNew_AttachGroup As GroupAddMode = GroupAddMode.AttactParentGroups

    Dim _OnNew_AttachOpportunity As OpportunityAddMode = OpportunityAddMode.AttactParentOpportunities

End Class
End Namespace
