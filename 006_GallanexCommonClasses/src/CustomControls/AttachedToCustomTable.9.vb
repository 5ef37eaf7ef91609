' Handles the two context menus of a custom-table grid. One menu acts on the column under the
' pointer: sorting, sizing, freezing, totals and column details. The other acts on rows and on the
' whole grid: items, column layouts, filter, sums, appearance, sort, grouping, export and print.
' Each menu handler looks up the command key and calls a method that changes GridEX_CustomTables
' directly or through a modal dialog. Many of those methods then call Savelayouts, which writes
' the grid layout to LayoutFileNameandPath, and RefreshUI. Most failures are written to LogError
' rather than rethrown.
Imports System.IO
Imports Act.Shared
Imports Act.Shared.Enumerators
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Mail
Imports Act.UI
Imports System.Data.SqlClient
Imports Act.Shared.Extensions
Imports Act.Shared.Cryptography
Imports Janus.Windows.UI.CommandBars



Namespace CustomControls

    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable


#Region "Variables"


#End Region

#Region "Methods"


#Region "Context Menu Attach"

        ''' <summary>
        ''' Dispatches the column-header menu by command key. Each branch acts on
        ''' CurrentGridEXColumn or on the whole grid, and keys not listed here do nothing.
        ''' </summary>
        Private Sub UiContextMenu2_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu2Attach.CommandClick
            Select Case e.Command.Key
                Case mnuSortAscending.Key
                    SortAscending()
                Case mnuSortDescending.Key
                    SortDescending()
                Case mnuBestFitAll.Key
                    ColumnsBestFitAll()
                Case mnuAutoFit.Key
                    ColumnsAutoFit()
                Case mnuAddColumn.Key
                    ColumnsAddNew()
                Case mnuFreeze.Key
                    ' The menu item's current caption is passed on. ColumnsPinned freezes when the
                    ' caption reads "Freeze Column" and unfreezes for any other text.
                    ColumnsPinned(mnuFreeze.Text)
                Case mnuEditColumn.Key
                    ColumnEditDetails()
                Case mnuAddColumn.Key
                    ColumnsAddNew()
                Case mnuEditMode.Key
                    ColumnEditMode()
                Case mnuShowTotal.Key
                    ShowTotals()
            End Select
        End Sub


#End Region

#Region "Context Menu Items"

        ''' <summary>
        ''' Dispatches the grid-body menu by command key. Remove and Delete refresh only when their
        ''' method returns True, so a cancelled or failed removal leaves the grid untouched. Display
        ''' changes call Savelayouts(False) so they persist without a message, while the explicit
        ''' save passes True and shows a confirmation.
        ''' </summary>
        Private Sub UiContextMenu1_CommandClick(ByVal sender As System.Object,
                                                ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1Attach.CommandClick

            Select Case e.Command.Key
                Case mnuEntityBatchPhoto.Key
                    SubItemBatchPhoto()
                Case mnuEntityBatch.Key
                    SubItemBatch()
                Case mnuEntity.Key, mnuEntityNew.Key
                    SubItemNew(True)
                    FormOpen = True
                    RefreshUI(EntityBindingSource)
                Case mnuEntityEdit.Key
                    SubItemEdit(GridEX_CustomTables)
                    RefreshUI(EntityBindingSource)
                Case mnuEntityRemove.Key
                    If SubItemRemove(GridEX_CustomTables) Then
                        RefreshUI(EntityBindingSource)
                    End If
                Case mnuEntityDelete.Key
                    If SubItemDelete(GridEX_CustomTables) Then
                        RefreshUI(EntityBindingSource)
                    End If
                Case mnuEntityDuplicate.Key
                    SubItemDuplicate(GridEX_CustomTables)
                    Savelayouts(False)
                    RefreshUI(EntityBindingSource)
                Case mnuCustomizeColumns_save.Key
                    Savelayouts(True)
                Case mnuCustomizeColumns_Manager.Key
                    OpenColumnLayouts(False)
                Case mnuCustomizeColumns_new.Key
                    OpenColumnLayouts(True)
                Case mnuCustomizeColumns.Key, mnuCustomizeColumns_Customize.Key, mnuEditColumn.Key
                    OpenCustomizeColumns()
                Case mnuFilterRow.Key
                    ' Toggles the filter row. Automatic switches to None, and any other mode
                    ' switches to Automatic.
                    If GridEX_CustomTables.FilterMode = FilterMode.Automatic Then
                        GridEX_CustomTables.FilterMode = FilterMode.None
                    Else
                        GridEX_CustomTables.FilterMode = FilterMode.Automatic
                    End If
                    Savelayouts(False)
                Case mnuMathSums.Key
                    OpenMathSums()
                    Savelayouts(False)
                Case mnuAppearances.Key
                    OpenAppearance()
                    Savelayouts(False)
                Case mnuExportto.Key
                    GridExExportClick()
                Case mnuExportToExcel.Key
                    Export2Excel()
                Case mnuSort.Key
                    OpenSort()
                    Savelayouts(False)
                Case mnuGroupBy.Key
                    OpenGroupBy()
                    Savelayouts(False)
                Case mnuPrint.Key
                    OpenPrintPreview()
                Case mnuEditMode.Key
                    ColumnEditMode()
            End Select
        End Sub

        ''' <summary>
        ''' Hands the parent form, grid, preferences and current database to the shared print
        ''' preview. A failure is only logged.
        ''' </summary>
        Public Sub OpenPrintPreview()
            Try
                Gallanex.Common.GridEx.GridExFunctions.PrintPreview(ParentForm, GridEX_CustomTables, PreferencesEntity, HostFramework.CurrentDatabase)
            Catch ex As Exception
                LogError.Write(ex, "OpenPrintPreview")
            End Try
        End Sub

        Public Sub OpenSort()
            Try

                Dim sSort = New frmSort(ACTData.ACTTableName.TBL_CUSTOM, False, Nothing)

                ' Sort keys are replaced only on OK. Refetch re-applies them to the rows before
                ' the repaint.
                ' The built frmSort replaces the grid's sort keys itself on OK.
                If sSort.ShowDialog(GridEX_CustomTables, ParentForm) = DialogResult.OK Then
                    GridEX_CustomTables.Refetch()
                    GridEX_CustomTables.Refresh()
                End If

            Catch ex As Exception
                LogError.Write(ex, "OpenSort")
            End Try
        End Sub

        Public Sub OpenGroupBy()
            Try
                Dim sSort = New Gallanex.Common.GridEx.frmGroupBy(GridEX_CustomTables)

                ' Abort clears every group, OK replaces the groups with the dialog's list, and
                ' Cancel leaves grouping as it was. In the first two cases Refetch regroups the
                ' rows before Refresh repaints them.
                Select Case sSort.ShowDialog()
                    Case DialogResult.Abort
                        GridEX_CustomTables.RootTable.Groups.Clear()
                        GridEX_CustomTables.Refetch()
                        GridEX_CustomTables.Refresh()
                    Case DialogResult.OK
                        GridEX_CustomTables.RootTable.Groups.Clear()
                        GridEX_CustomTables.RootTable.Groups.AddRange(sSort.getGroups())
                        GridEX_CustomTables.Refetch()
                        GridEX_CustomTables.Refresh()
                    Case DialogResult.Cancel
                End Select

            Catch ex As Exception
                LogError.Write(ex, "OpenGroupBy")
            End Try
        End Sub

        ''' <summary>
        ''' Exports the grid to a spreadsheet and opens it. The requested path is a fixed file name
        ''' under the preference folder.
        ''' </summary>
        Public Sub Export2Excel()
            Try

                Dim lExcelExportFileNameAndPath As String

                lExcelExportFileNameAndPath = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() & "\export.xls"
                ' The exporter returns the path it actually wrote, which replaces the requested
                ' one. Only a file that exists at that returned path is opened.
                lExcelExportFileNameAndPath = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(GridEX_CustomTables, lExcelExportFileNameAndPath)

                If File.Exists(lExcelExportFileNameAndPath) Then
                    ' Late-bound COM automation opens the workbook and makes the application
                    ' visible for the user. Clearing the variable afterwards leaves the window
                    ' open.
                    Dim objExcel As Object = CreateObject("Excel.Application")
                    objExcel.Workbooks.Open(lExcelExportFileNameAndPath)
                    objExcel.Visible = True
                    objExcel = Nothing
                End If

            Catch ex As Exception
                ' A locked file gives the "still open" message; any other failure is logged and
                ' reported as it is.
                LogError.Write(ex, "Export2Excel")
                If TypeOf ex Is IOException Then
                    MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
                Else
                    MessageBox.Show("The export could not be completed: " & ex.Message, "export", MessageBoxButtons.OK)
                End If
            End Try
        End Sub


        Public Sub GridExExportClick()
            Try
                Dim lExcelExportFileNameAndPath As String
                lExcelExportFileNameAndPath = ""
                If File.Exists(lExcelExportFileNameAndPath) Then
                    Diagnostics.Process.Start(lExcelExportFileNameAndPath)
                End If

            Catch ex As Exception
                LogError.Write(ex, "GridExExportClick")
            End Try
        End Sub

        ''' <summary>
        ''' The dialog exchanges flags as upper-case strings. Boolean.ToString gives "TRUE" or
        ''' "FALSE", and InheritableBoolean gives its member name, for example "DEFAULT".
        ''' </summary>
        Private Sub OpenAppearance()
            Try

                Dim sAppearance As New Gallanex.Common.GridEx.frmAppearance()
                sAppearance.Grid = GridEX_CustomTables
                sAppearance.ShowGroupByheader = GridEX_CustomTables.GroupByBoxVisible.ToString.ToUpper
                sAppearance.ShowTotalRow = GridEX_CustomTables.TotalRow.ToString.ToUpper

                sAppearance.ShowDialog(ParentForm)

                ' The flags are read back whatever the dialog result, and any value other than
                ' "TRUE" becomes false. For example, a total row set to Default goes in as
                ' "DEFAULT", comes back unchanged and is stored as InheritableBoolean.False.
                GridEX_CustomTables.GroupByBoxVisible = CBool(IIf(sAppearance.ShowGroupByheader = "TRUE", True, False))
                If sAppearance.ShowTotalRow = "TRUE" Then
                    GridEX_CustomTables.TotalRow = InheritableBoolean.True
                Else
                    GridEX_CustomTables.TotalRow = InheritableBoolean.False
                End If
                Savelayouts(False)
            Catch ex As Exception
                LogError.Write(ex, "OpenAppearance")
            End Try
        End Sub

        ''' <summary>
        ''' On OK the sums are recalculated and the total row is switched on so they appear. No Try
        ''' wraps this method, so an exception reaches the menu handler.
        ''' </summary>
        Private Sub OpenMathSums()

            Dim lDisplayMessage As Boolean = True

            Dim sForm As New frmMathSums(HostApplication, HostFramework, GridEX_CustomTables, ChildEntityManager, EntityManager)

            If sForm.ShowDialog() = DialogResult.OK Then
                RefreshMath()
                GridEX_CustomTables.TotalRow = InheritableBoolean.True
            End If

        End Sub

        Private Sub OpenCustomizeColumns()
            Try

                ' Columns for the child entity's fields are added to the grid before the selection
                ' dialog opens, so the dialog works on a grid that holds them.
                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEX_CustomTables, ChildEntityManager, False, False)

                Dim sPreferencesNetwork As New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                Dim sForm As New frmSelectColumnsGeneric(HostApplication, HostFramework, GridEX_CustomTables, ACTData.ACTTableName.TBL_CUSTOM, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, Nothing, Nothing)
                Dim sResult As DialogResult = DialogResult.Cancel

                sResult = sForm.ShowDialog(ParentForm)

                ' Only OK saves the layout and refreshes; every other result returns without
                ' either.
                If sResult = DialogResult.OK Then
                    Savelayouts(False)
                    RefreshUI(EntityBindingSource)
                ElseIf sResult = DialogResult.Yes Then
                End If
            Catch ex As Exception
                LogError.Write(ex, "CustomizeColumns")
            End Try
        End Sub

        ''' <summary>
        ''' Opens the layout manager for the child entity. The current layout is saved first so the
        ''' file on disk matches the grid when the manager opens.
        ''' </summary>
        Private Sub OpenColumnLayouts(ByVal lAddingNew As Boolean)
            Try
                Savelayouts(False)
                Dim sForm As New frmLayoutGridExManagerChild(HostApplication, HostFramework, ChildEntityManager.ManagedEntity.Name, GridEX_CustomTables, lAddingNew, ApplicationMode)
                If sForm.ShowDialog() = DialogResult.OK Then
                    Dim PreferencesNetwork As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    ' The chosen layout is stored under "<entity>.<child>.Child.Layout". For
                    ' example, entity "Contact" with child "Orders" gives
                    ' "Contact.Orders.Child.Layout". LoadLayouFiles then reloads the layouts.
                    PreferencesEntity.SetValue(EntityManager.ManagedEntity.Name & "." & ChildEntityManager.ManagedEntity.Name & ".Child.Layout", sForm.ListBoxSelectedItem)
                    LoadLayouFiles()
                End If
                ' RefreshUI runs for every dialog result, and the form is closed after it.
                RefreshUI(Nothing)
                sForm.Close()
            Catch ex As Exception
                LogError.Write(ex, "OpenColumnLayouts")
            End Try
        End Sub

#End Region

#Region "Columns Actions"

        ''' <summary>
        ''' Replaces all sort keys with one descending key on the column under the pointer. The menu
        ''' is closed and pending messages are processed first so the menu disappears before the
        ''' grid re-sorts.
        ''' </summary>
        Private Sub SortDescending()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            GridEX_CustomTables.RootTable.SortKeys.Clear()
            Dim sKey As GridEXSortKey = New GridEXSortKey()
            sKey.Column = CurrentGridEXColumn
            sKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
            GridEX_CustomTables.RootTable.SortKeys.Add(sKey)
        End Sub

        ''' <summary>
        ''' Same as SortDescending but ascending. Any existing multi-column sort is discarded.
        ''' </summary>
        Private Sub SortAscending()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            GridEX_CustomTables.RootTable.SortKeys.Clear()
            Dim sKey As GridEXSortKey = New GridEXSortKey()
            sKey.Column = CurrentGridEXColumn
            sKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
            GridEX_CustomTables.RootTable.SortKeys.Add(sKey)
        End Sub

        ''' <summary>
        ''' ColumnAutoResize is turned off first so the grid keeps the fitted width instead of
        ''' stretching columns to its own width.
        ''' </summary>
        Private Sub ColumnsBestFit()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            GridEX_CustomTables.ColumnAutoResize = False
            CurrentGridEXColumn.AutoSize()
        End Sub

        ''' <summary>
        ''' Sizes every column to its content after turning off automatic resizing.
        ''' </summary>
        Private Sub ColumnsBestFitAll()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            GridEX_CustomTables.ColumnAutoResize = False
            GridEX_CustomTables.AutoSizeColumns()
        End Sub

        Private Sub ColumnsAutoFit()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            ' Toggles ColumnAutoResize by setting it to the negation of its current value.
            GridEX_CustomTables.ColumnAutoResize = (GridEX_CustomTables.ColumnAutoResize = False)

            ' When automatic resizing has just been turned off, each visible column is widened by
            ' 5. For example, a width of 100 becomes 105.
            If GridEX_CustomTables.ColumnAutoResize = False Then
                Dim c As GridEXColumn
                For Each c In GridEX_CustomTables.RootTable.Columns
                    If c.Visible Then c.Width = c.Width + 5
                Next
            End If
        End Sub

        ''' <summary>
        ''' With the "Freeze Column" caption, one more column is frozen and the current column moves
        ''' into the last frozen slot. For example, FrozenColumns 2 becomes 3, and the column's
        ''' zero-based Position becomes 2. Any other caption unfreezes all columns.
        ''' </summary>
        Private Sub ColumnsPinned(ByVal sText As String)
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()

            If sText = "Freeze Column" Then
                ' Automatic resizing is turned off before freezing.
                GridEX_CustomTables.ColumnAutoResize = False
                GridEX_CustomTables.FrozenColumns = GridEX_CustomTables.FrozenColumns + 1
                CurrentGridEXColumn.Position = GridEX_CustomTables.FrozenColumns - 1
                MessageBox.Show("The column is now pinned to the far left side of the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                GridEX_CustomTables.FrozenColumns = 0
            End If

        End Sub

        Private Sub ColumnEditMode()
            Try
                ' The literal key "EditMode.Entityname" is the same for every entity. Any stored
                ' value other than "TRUE", including a missing one, becomes "TRUE", and "TRUE"
                ' becomes "FALSE". GridexSetEditMode then applies the new value to the grid.
                If PreferencesNetwork.GetValue("EditMode.Entityname") = "TRUE" Then
                    PreferencesNetwork.SetValue("EditMode.Entityname", "FALSE")
                Else
                    PreferencesNetwork.SetValue("EditMode.Entityname", "TRUE")
                End If
                GridexSetEditMode()
            Catch ex As Exception
                LogError.Write(ex, "ColumnEditMode")
            End Try
        End Sub

        Private Sub ShowTotals()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            ' Toggles a sum total. Sum becomes None, and any other aggregate, such as Count or
            ' Average, becomes Sum.
            If CurrentGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum Then
                CurrentGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None
            Else
                CurrentGridEXColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End If
        End Sub


#End Region

#Region "Column Edit"

        ''' <summary>
        ''' Edits the existing column under the pointer after closing the menu.
        ''' </summary>
        Private Sub ColumnEditDetails()
            UiContextMenu2Attach.Close()
            System.Windows.Forms.Application.DoEvents()
            EditColumnsDetails(CurrentGridEXColumn, False)
        End Sub

        Private Sub ColumnsAddNew()
        End Sub


        ''' <summary>
        ''' The dialog is built on the passed column. When adding, a fresh column with a GUID key
        ''' and default settings replaces the variable and is handed to the dialog through
        ''' SetNewValues. Otherwise SetValues receives the column together with the child and parent
        ''' entity names.
        ''' </summary>
        Private Sub EditColumnsDetails(ByVal column As GridEXColumn, ByVal lAddNew As Boolean)
            Try

                Dim sForm As New Gallanex.Common.Views.frmSelectColumnEdit(HostApplication, HostFramework, column)
                If lAddNew Then
                    column = New GridEXColumn
                    column.Caption = "Untitled"
                    column.DataMember = ""
                    column.Key = Guid.NewGuid.ToString
                    column.Tag = "TBL_CUSTOM"
                    column.ShowInFieldChooser = True
                    column.MaxLines = 5
                    column.Visible = True
                    column.DefaultGroupInterval = GroupInterval.Default
                    sForm.SetNewValues(column)

                Else
                    Dim sentityname As String = String.Empty

                    ' A frmSubEntityItemEditGallanex parent is cast directly. Any other parent
                    ' form is read late-bound through an EntityName property, and if that form
                    ' lacks one, the run-time error is caught and logged.
                    If TypeOf ParentForm Is frmSubEntityItemEditGallanex Then
                        sentityname = CType(ParentForm, frmSubEntityItemEditGallanex).EntityName
                    Else
                        sentityname = CStr(CObj(ParentForm).EntityName)
                    End If

                    sForm.SetValues(column, ChildEntityManager.ManagedEntity.Name, sentityname)
                End If


                ' On OK every dialog value is copied onto the column. A new column joins the root
                ' table only in this branch, so Cancel discards it.
                If sForm.ShowDialog() = DialogResult.OK Then

                    column.Caption = sForm.GetCaption
                    column.ColumnType = sForm.GetColumnType
                    ' The ellipsis button appears on hover when requested. Otherwise the column
                    ' has no button.
                    If sForm.getDisplayButton = True Then
                        column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.OnHover
                        column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.EllipsisButton
                    Else
                        column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                    End If
                    column.DataMember = sForm.GetDataMember
                    column.CellStyle.BackColor = sForm.GetColumColor
                    column.AggregateFunction = sForm.GetMathSelection
                    column.HeaderToolTip = sForm.GetMathField()
                    column.DefaultGroupInterval = sForm.GetGroupSelection

                    ' A casing string other than these three leaves CharacterCasing unchanged.
                    Select Case sForm.GetCasing()
                        Case "Lower"
                            column.CharacterCasing = CharacterCasing.Lower

                        Case "Normal"
                            column.CharacterCasing = CharacterCasing.Normal

                        Case "Upper"
                            column.CharacterCasing = CharacterCasing.Upper

                    End Select

                    column.FormatString = sForm.GetFormatString
                    ' The cells and the total row share one format string so totals display like
                    ' the values.
                    column.TotalFormatString = sForm.GetFormatString

                    column.InputMask = sForm.GetInputMask

                    ' A new column is not yet in any grid at this point, so the header line count
                    ' is applied only when an existing column is edited.
                    If Not column.GridEX Is Nothing Then
                        column.GridEX.RootTable.HeaderLines = sForm.GetMultiLineCaptionValue
                    End If

                    column.MaxLines = sForm.GetMultiLineValue

                    column.WordWrap = True

                    column.BoundImageSize = sForm.GetBoundImageSize()

                    ' The column is added after all its properties are set.
                    If lAddNew Then
                        GridEX_CustomTables.RootTable.Columns.Add(column)
                    End If

                    Savelayouts(False)
                    RefreshUI(False)
                End If

            Catch ex As Exception
                LogError.Write(ex, "EditColumnsDetails")
            End Try
        End Sub

        ''' <summary>
        ''' Writes the grid layout to LayoutFileNameandPath and does nothing when that path is
        ''' Nothing. FileMode.Create replaces any existing file. The confirmation appears only when
        ''' lDisplayMessge is True, and errors are logged.
        ''' </summary>
        Private Sub Savelayouts(ByVal lDisplayMessge As Boolean)
            Try
                If Not LayoutFileNameandPath Is Nothing Then
                    Dim FS As New FileStream(LayoutFileNameandPath, System.IO.FileMode.Create)
                    GridEX_CustomTables.SaveLayoutFile(FS)
                    FS.Close()
                    If lDisplayMessge Then
                        MessageBox.Show("The layout has been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "SaveLayouts")
            End Try
        End Sub


#End Region

#End Region

    End Class

End Namespace
