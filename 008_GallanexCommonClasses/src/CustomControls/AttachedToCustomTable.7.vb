' Partial class of a user control that lists a parent record's custom-table child entities in a
' Janus GridEX and carries out the commands of its menus. The grid layout is kept in a file:
' LoadLayouFiles works out the path from a preference keyed by the parent and child entity names
' and loads it, and Savelayouts writes the grid back to that path. The appearance, column and
' layout dialogs therefore save the layout once they finish. The column commands act on
' CurrentGridEXColumn and close the context menu first. Color rules read from a shared XML file
' become grid format conditions, and most errors are logged through LogError.Write rather than
' passed to the caller.
Imports System.IO
Imports System.Globalization
Imports Gallanex.Common.Classes.Override.CustomControls
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports System.Guid
Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Generated Code "


#End Region

#Region "Click Handlers "

    ''' <summary>
    ''' Exports the grid to "export.xls" in the user's Personal folder and opens the result in Excel
    ''' through late-bound COM. An IOException is reported as the earlier export still being open,
    ''' because the fixed file name is reused on every export.
    ''' </summary>
    Public Sub Export2Excel()

        Try
            Dim ExportFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\export.xls"
            ' The exporter's return value replaces the path, so the existence check and the Excel
            ' open both use the file the exporter actually wrote.
            ExportFileName = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(GridEX_CustomTables, ExportFileName)
            If System.IO.File.Exists(ExportFileName) = True Then
                ' Excel is started through late-bound COM. Any failure here, including Excel not
                ' being installed, is logged and reported to the user.
                Dim objExcel = CreateObject("Excel.Application")
                objExcel.Workbooks.Open(ExportFileName)
                objExcel.Visible = True
                ' Only this reference is released. Excel stays running and visible so the user can
                ' work with the workbook.
                objExcel = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "Export2Excel")
            ' Each failure is logged first. The type of the exception then picks which message the
            ' user sees.
            If TypeOf ex Is IOException Then
                Windows.Forms.MessageBox.Show(
                    "Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.",
                    "export", MessageBoxButtons.OK)
            Else
                Windows.Forms.MessageBox.Show("The export could not be completed: " & ex.Message,
                    "export", MessageBoxButtons.OK)
            End If
        End Try
    End Sub

    Public Sub GridExExportClick()
        Dim ExportFileName As String = ""
        Try
            If Not System.IO.File.Exists(ExportFileName) = True Then

            Else
                System.Diagnostics.Process.Start(ExportFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try
    End Sub

    ''' <summary>
    ''' The appearance dialog exchanges its settings as upper-case strings. A Boolean
    ''' GroupByBoxVisible of True becomes "TRUE", and the InheritableBoolean TotalRow becomes its
    ''' enum name in upper case, for example "TRUE", "FALSE" or "DEFAULT". The grid is set from the
    ''' dialog's values, and the layout is saved silently.
    ''' </summary>
    Private Sub OpenAppearance()
        Try
            Dim frm As New Gallanex.Common.GridEx.frmAppearance
            frm.Grid = GridEX_CustomTables
            frm.ShowGroupByheader = GridEX_CustomTables.GroupByBoxVisible.ToString.ToUpper
            frm.ShowTotalRow = GridEX_CustomTables.TotalRow.ToString.ToUpper
            frm.ShowDialog(Me.ParentForm)
            ' Any value other than exactly "TRUE" hides the group-by box.
            GridEX_CustomTables.GroupByBoxVisible = CBool(IIf(frm.ShowGroupByheader = "TRUE", True, False))
            ' A TotalRow that read "DEFAULT" comes back as an explicit False unless the dialog
            ' sets it to "TRUE".
            If frm.ShowTotalRow = "TRUE" Then
                GridEX_CustomTables.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                GridEX_CustomTables.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            End If

            Savelayouts(False)
        Catch ex As Exception
            LogError.Write(ex, "OpenAppearance")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other dialog openers, this one has no Try block, so errors reach the caller. When
    ''' the user clicks OK, the aggregates are recalculated and the total row is forced on so the
    ''' sums are visible.
    ''' </summary>
    Private Sub OpenMathSums()
        Dim frm As New Gallanex.Common.GridEx.frmMathSums(DirectCast(HostApplication, Act.UI.ActApplication), HostFramework, GridEX_CustomTables, ChildEntityManager.ManagedEntity.Name)

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            RefreshMath()
            GridEX_CustomTables.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        End If
    End Sub

    Private Sub OpenCustomizeColumns()

        Try

            ' Runs before the dialog opens, so the grid already holds the columns built from the
            ' child entity's field descriptors when the user chooses among them.
            CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEX_CustomTables, ChildEntityManager, False, False)

            Dim oPref As Gallanex.Common.Classes.Preferences_Impact = Nothing
            oPref = New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath _
                (Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)

            Dim frm As New Gallanex.Common.GridEx.frmSelectColumnsGeneric(DirectCast(HostApplication, Act.UI.ActApplication),
                                                       HostFramework,
                                                       GridEX_CustomTables, ACTData.ACTTableName.TBL_CUSTOM,
                                                       ChildEntityManager.ManagedEntity.Name, ChildEntityManager, Nothing, Nothing
                                                       )

            Dim result As DialogResult = DialogResult.Cancel
            result = frm.ShowDialog(ParentForm)
            ' Only OK writes to disk. The layout is saved to the current layout file and the grid
            ' is rebound to EntityBindingSource.
            If result = Windows.Forms.DialogResult.OK Then
                Savelayouts(False)
                RefreshUI(EntityBindingSource)
            ElseIf result = Windows.Forms.DialogResult.Yes Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomizeColumns")
        End Try
    End Sub

    ''' <summary>
    ''' The current layout is saved before the layout manager opens, so unsaved grid changes are not
    ''' lost when another layout is picked. On OK, the chosen file name is stored and LoadLayouFiles
    ''' reloads the grid. The grid is refreshed whatever the dialog returns.
    ''' </summary>
    Private Sub OpenColumnLayouts(ByVal lAddingNew As Boolean)
        Try
            Savelayouts(False)
            Dim frm As New Views.frmLayoutGridExManagerChild(DirectCast(HostApplication, Act.UI.ActApplication), HostFramework, ChildEntityManager.ManagedEntity.Name, GridEX_CustomTables, lAddingNew)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim oPref As Gallanex.Common.Classes.Preferences_Impact = Nothing
                oPref = New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath _
                    (Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)
                ' The key must match the one LoadLayouFiles reads. For example, parent "Contact"
                ' and child "Orders" give the key "Contact.Orders.Child.Layout".
                PreferencesEntity.SetValue(EntityManager.ManagedEntity.Name & "." & ChildEntityManager.ManagedEntity.Name & ".Child.Layout", frm.ListBoxSelectedItem)
                LoadLayouFiles()
            End If

            RefreshUI(Nothing)
            frm.Close()
        Catch ex As Exception
            LogError.Write(ex, "OpenColumnLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' The context menu is closed and pending messages are processed before sorting, so the menu is
    ''' gone before the grid redraws. The sort keys are cleared first, so only the current column
    ''' sorts.
    ''' </summary>
    Private Sub SortDescending()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        GridEX_CustomTables.RootTable.SortKeys.Clear()
        Dim sortKey As New Janus.Windows.GridEX.GridEXSortKey
        sortKey.Column = CurrentGridEXColumn
        sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        GridEX_CustomTables.RootTable.SortKeys.Add(sortKey)
    End Sub

    ''' <summary>
    ''' Same steps as SortDescending, but in ascending order. Any earlier sort keys are replaced by
    ''' a single key.
    ''' </summary>
    Private Sub SortAscending()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        With GridEX_CustomTables.RootTable.SortKeys
            .Clear()
            Dim sortKey As New Janus.Windows.GridEX.GridEXSortKey
            sortKey.Column = CurrentGridEXColumn
            sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
            GridEX_CustomTables.RootTable.SortKeys.Add(sortKey)
        End With
    End Sub

    ''' <summary>
    ''' Column auto-resize is turned off before sizing, so the grid keeps the fitted width instead
    ''' of stretching its columns to the grid's own width.
    ''' </summary>
    Private Sub ColumnsBestFit()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        GridEX_CustomTables.ColumnAutoResize = False
        CurrentGridEXColumn.AutoSize()

    End Sub

    ''' <summary>
    ''' Turns auto-resize off and fits every column to its content, not only the current one.
    ''' </summary>
    Private Sub ColumnsBestFitAll()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        GridEX_CustomTables.ColumnAutoResize = False
        GridEX_CustomTables.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' Toggles whether the grid fits its columns to its width.
    ''' </summary>
    Private Sub ColumnsAutoFit()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()

        GridEX_CustomTables.ColumnAutoResize = Not (GridEX_CustomTables.ColumnAutoResize)

        ' When fitting is switched off, each visible column gains 5 width units; for example, a
        ' column 100 wide becomes 105. Hidden columns keep their widths.
        If Not GridEX_CustomTables.ColumnAutoResize Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_CustomTables.RootTable.Columns
                'Only modify visible columns
                If col.Visible Then
                    col.Width = col.Width + 5
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The action depends on the exact menu caption. "Freeze Column" adds one frozen column and
    ''' moves the current column into the last frozen slot. For example, with 0 frozen columns the
    ''' count becomes 1 and the column moves to position 0; doing it again gives 2 and position 1.
    ''' Any other text unfreezes all columns.
    ''' </summary>
    Private Sub ColumnsPinned(ByVal sText As String)
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        If sText = "Freeze Column" Then
            GridEX_CustomTables.ColumnAutoResize = False
            GridEX_CustomTables.FrozenColumns = GridEX_CustomTables.FrozenColumns + 1
            CurrentGridEXColumn.Position = GridEX_CustomTables.FrozenColumns - 1

            Windows.Forms.MessageBox.Show("The column is now pinned to the far left side of the list.",
                              "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            GridEX_CustomTables.FrozenColumns = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail editor for the current column in edit mode rather than add mode.
    ''' </summary>
    Private Sub ColumnEditDetails()
        UiContextMenu2Attach.Close()
        Windows.Forms.Application.DoEvents()
        EditColumnsDetails(CurrentGridEXColumn, False)
    End Sub

    Private Sub ColumnsAddNew()
    End Sub

    ''' <summary>
    ''' In add mode, the passed column is replaced by a new one with a GUID key, so its key cannot
    ''' clash with existing columns. It is tagged "TBL_CUSTOM" before the dialog is filled. In edit
    ''' mode, the entity name is read from the parent form: through the typed form class when the
    ''' parent is one, and otherwise by a late-bound EntityName call. If that call fails, the outer
    ''' Try logs it.
    ''' </summary>
    Private Sub EditColumnsDetails(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal lAddNew As Boolean)
        Try
            Dim frm As New Views.frmSelectColumnEdit(HostApplication, HostFramework, column)
            If lAddNew Then
                'Get the form ready for a new column
                column = New Janus.Windows.GridEX.GridEXColumn
                column.Caption = "Untitled"
                column.DataMember = ""
                column.Key = NewGuid().ToString
                column.Tag = "TBL_CUSTOM"
                column.ShowInFieldChooser = True
                column.MaxLines = 5
                column.Visible = True
                column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Default
                frm.SetNewValues(column)
            Else
                Dim EntityNameString = String.Empty
                If TypeOf (ParentForm) Is frmSubEntityItemEditGallanex Then
                    EntityNameString = CType(ParentForm, frmSubEntityItemEditGallanex).EntityName
                Else
                    EntityNameString = CType(ParentForm, Object).EntityName
                End If

                frm.SetValues(column, ChildEntityManager.ManagedEntity.Name, EntityNameString)
            End If

            ' On OK, every setting is copied from the dialog to the column. One format string is
            ' used for both the cells and the total row, and the casing changes only when the
            ' dialog returns "Lower", "Normal" or "Upper".
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                column.Caption = frm.GetCaption
                column.ColumnType = frm.GetColumnType

                If frm.getDisplayButton Then
                    column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.EditButton
                Else
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                End If
                column.DataMember = frm.GetDataMember()

                column.CellStyle.BackColor = frm.GetColumColor
                column.AggregateFunction = frm.GetMathSelection

                column.HeaderToolTip = frm.GetMathField

                column.DefaultGroupInterval = frm.GetGroupSelection
                Select Case frm.GetCasing
                    Case "Lower"
                        column.CharacterCasing = CharacterCasing.Lower

                    Case "Normal"
                        column.CharacterCasing = CharacterCasing.Normal

                    Case "Upper"
                        column.CharacterCasing = CharacterCasing.Upper
                End Select

                column.FormatString = frm.GetFormatString
                column.TotalFormatString = frm.GetFormatString
                column.InputMask = frm.GetInputMask
                ' HeaderLines applies to the whole root table and can only be set once the column
                ' belongs to a grid. A column made in add mode is not attached until the later
                ' Add, so this step is skipped for it.
                If column.GridEX IsNot Nothing Then
                    column.GridEX.RootTable.HeaderLines = frm.GetMultiLineCaptionValue

                End If
                column.MaxLines = frm.GetMultiLineValue
                column.WordWrap = True

                ' A new column is added only after all its properties are set. The layout is then
                ' saved so the column is kept the next time the layout is loaded.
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
    ''' Overwrites the layout file through FileMode.Create. Nothing is written while
    ''' LayoutFileNameandPath is Nothing, which is the case until LoadLayouFiles has resolved it.
    ''' The confirmation message appears only when lDisplayMessge is True, and every call shown here
    ''' passes False.
    ''' </summary>
    Private Sub Savelayouts(ByVal lDisplayMessge As Boolean)
        Try
            If LayoutFileNameandPath IsNot Nothing Then
                Dim streamobj As FileStream = New System.IO.FileStream(LayoutFileNameandPath, System.IO.FileMode.Create)
                GridEX_CustomTables.SaveLayoutFile(streamobj)
                streamobj.Close()
                If lDisplayMessge Then
                    MessageBox.Show("The layout has been saved.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK,
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' The layout path is the shared preference folder joined with the file name stored under
    ''' "&lt;parent&gt;.&lt;child&gt;.Child.Layout". If that file is missing, the path falls back to
    ''' "&lt;parent&gt;.&lt;ACTCustomTable&gt;.Child.Layout". The layout is loaded if that file
    ''' exists; otherwise default columns are built. Color rules are applied afterwards.
    ''' </summary>
    Private Sub LoadLayouFiles()
        Try

            If File.Exists(PreferencesEntity.PreferenceFolderShared & PreferencesEntity.GetValue(EntityManager.ManagedEntity.Name & "." & ChildEntityManager.ManagedEntity.Name & ".Child.Layout")) Then
                LayoutFileNameandPath = PreferencesEntity.PreferenceFolderShared & PreferencesEntity.GetValue(EntityManager.ManagedEntity.Name & "." & ChildEntityManager.ManagedEntity.Name & ".Child.Layout")
            Else
                ' The fallback uses ACTCustomTable rather than the child entity name. For example,
                ' with shared folder "S\", parent "Contact" and table "Orders", the path is
                ' "S\Contact.Orders.Child.Layout".
                LayoutFileNameandPath = PreferencesEntity.PreferenceFolderShared & EntityManager.ManagedEntity.Name & "." & ACTCustomTable & ".Child.Layout"
            End If


            If File.Exists(LayoutFileNameandPath) Then

                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(LayoutFileNameandPath, "", GridEX_CustomTables, HostFramework, "", ACTData.ACTTableName.TBL_CUSTOM, ChildEntityManager)
            Else
                'Populate the Entity data grid with records
                CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, GridEX_CustomTables, ChildEntityManager, True)
            End If

            'Check to see if there is atleast one column displayed on the form in the layout
            Dim lVisibleCol As Boolean = False
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_CustomTables.RootTable.Columns
                'Only modify visible columns
                If col.Visible Then
                    lVisibleCol = True
                    Exit For
                End If
            Next
            ' A layout whose columns are all hidden would show an empty grid, so the default
            ' columns are added again. A grid with no columns at all skips this step.
            If lVisibleCol = False And GridEX_CustomTables.RootTable.Columns.Count <> 0 Then
                CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, GridEX_CustomTables, ChildEntityManager, True)
            End If
            ' Rules are applied only when ApplyColorRules is set and "ColorRules.xml" exists in
            ' the shared preference folder.
            If ApplyColorRules AndAlso File.Exists(PreferencesEntity.PreferenceFolderShared & "ColorRules.xml") = True Then
                RefreshColors(PreferencesEntity.PreferenceFolderShared & "ColorRules.xml")
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadLayouFiles")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the menu captions. The three "New" items use NewButtonText when it is set, and
    ''' otherwise "New &lt;display name&gt;...".
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            mnuEntity.Text = ACTCustomTable

            If NewButtonText = String.Empty Then
                mnuEntityNew1.Text = "New " & ChildEntityManager.ManagedEntity.DisplayName & "..."
                mnuEntityNew2.Text = "New " & ChildEntityManager.ManagedEntity.DisplayName & "..."
                mnuEntityNew3.Text = "New " & ChildEntityManager.ManagedEntity.DisplayName & "..."
            Else
                mnuEntityNew1.Text = NewButtonText
                mnuEntityNew2.Text = NewButtonText
                mnuEntityNew3.Text = NewButtonText
            End If

            ' The menu image is read from "<workgroup>\Gallanex\Toolkit\<table>.jpg". If that file
            ' is missing, the menus keep their current images.
            Dim ImageFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & ACTCustomTable & ".jpg"
            If File.Exists(ImageFileName) Then
                Dim icoBmp As Bitmap = Nothing

                ' The image is copied into a new Bitmap inside the Using blocks. A Bitmap loaded
                ' from a stream needs that stream to stay open, so the copy is what lets the file
                ' handle close here.
                Using fs As New FileStream(ImageFileName, FileMode.Open)
                    ''load the selected file into a bitmap
                    Using img = Bitmap.FromStream(fs)
                        icoBmp = New Bitmap(img)
                    End Using
                End Using

                ' One Bitmap instance is shared by all five menu items, while each item gets its
                ' own Icon built from it.
                mnuEntity.Image = icoBmp
                mnuEntity.Icon = IconFromBitmap(icoBmp)
                mnuEntityNew.Image = icoBmp
                mnuEntityNew.Icon = IconFromBitmap(icoBmp)
                mnuEntityNew1.Image = icoBmp
                mnuEntityNew1.Icon = IconFromBitmap(icoBmp)
                mnuEntityNew2.Image = icoBmp
                mnuEntityNew2.Icon = IconFromBitmap(icoBmp)
                mnuEntityNew3.Image = icoBmp
                mnuEntityNew3.Icon = IconFromBitmap(icoBmp)
            End If
        Catch ex As Exception
            ' The log context reads the child entity name only when ChildEntityManager is set, so
            ' building the message cannot itself throw on a missing manager.
            LogError.Write(ex, "AttachedToCustom:LoadPreferences: " & If(ChildEntityManager Is Nothing, "", ChildEntityManager.ManagedEntity.Name))
        End Try

    End Sub

    ''' <summary>
    ''' Win32 call that frees the icon handle created by Bitmap.GetHicon.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Icon.FromHandle does not take ownership of the handle, so the icon is cloned into an
    ''' independent Icon before the unmanaged handle is destroyed in Finally on NT platforms.
    ''' </summary>
    Private Shared Function IconFromBitmap(ByVal bmp As Bitmap) As System.Drawing.Icon
        Dim hIcon As IntPtr = bmp.GetHicon
        Try
            Return CType(System.Drawing.Icon.FromHandle(hIcon).Clone, System.Drawing.Icon)
        Finally
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        End Try
    End Function

    ''' <summary>
    ''' Reads the rule rows from the XML file, clearing the table first so that rows are not
    ''' doubled. Each row is turned into a format condition, and the list is sorted by column key.
    ''' The grid's existing conditions are then replaced by the enabled ones.
    ''' </summary>
    Private Sub RefreshColors(ByVal ColorFilename As String)
        Try
            Dim objDS As New Gallanex.Common.GridEx.Rules
            objDS.Tables("Rules").Rows.Clear()
            objDS.ReadXml(ColorFilename)

            ' holds a list of rules in order to sort them by column names so same
            ' color numbers for the same column will not be next to each other
            Dim lsColumn As New ArrayList
            For Each row As DataRow In objDS.Tables("Rules").Rows
                Try
                    ' A row that cannot be converted is disabled in the in-memory dataset only,
                    ' and the user is told which rule failed, using Column2 or "unknown".
                    lsColumn.Add(GridExFunctions.GridExBaseCon(GridEX_CustomTables, row, 0))
                Catch ex As Exception
                    row("isEnabled") = False
                    row.AcceptChanges()
                    If row("Column2") Is DBNull.Value Then
                        MessageBox.Show("Could not apply color rule: unknown.", "Color Rule", MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Could not apply color rule: " + row("Column2") + ".", "Color Rule",
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
            Next

            ' Sort the list. Comment or remove the following to disable the feature.
            Dim myComparer As Sorting.ColumnKeySort
            Dim myCompare As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            myComparer = New Sorting.ColumnKeySort(myCompare, CompareOptions.StringSort)
            lsColumn.Sort(myComparer)

            ' Add the rules in sorted order
            If GridEX_CustomTables.RootTable IsNot Nothing Then
                GridEX_CustomTables.RootTable.FormatConditions.Clear()
                ' Conditions are added in the sorted order. A condition must be enabled and have a
                ' non-null Value1 to be added, and one with operator value 8 and a blank Value1 is
                ' skipped.
                For Each FormatCondition As GridExFunctions.myGridEXFormatCondition In lsColumn
                    Try
                        If FormatCondition.Enabled AndAlso FormatCondition.Value1 IsNot Nothing Then
                            If (CType(FormatCondition.ConditionOperator, Int32) = 8 And FormatCondition.Value1.ToString.Trim = String.Empty) Then
                                Continue For
                            End If
                            GridEX_CustomTables.RootTable.FormatConditions.Add(FormatCondition)
                        End If
                    Catch ex As Exception
                        ' Exceptions with either of these two messages are dropped without
                        ' logging. All others are logged, and the loop moves on to the next
                        ' condition.
                        Select Case ex.Message
                            Case "Value does not fall within the expected range."
                            Case "Collection was modified; enumeration operation may not execute."
                            Case Else
                                LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                        End Select
                    End Try
                Next
            End If
        Catch ex As Exception
            ' The outer handler also ignores the collection-modified message. Any other failure is
            ' logged with the rules file name.
            If ex.Message = "Collection was modified; enumeration operation may not execute." Then
            Else
                LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
