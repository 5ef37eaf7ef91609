' Provides the private grid handling behind a control that lists custom-table child records in a
' Janus GridEX. It covers appearance, math totals, column choice, layouts, sorting, sizing,
' pinning and per-column editing, driven by dialogs or by the UiContextMenu2 context menu. Several
' dialog actions end in Savelayouts, which overwrites the file named by LayoutFileNameandPath, so
' LoadLayouFiles must have set that path first. LoadLayouFiles picks the layout file from a stored
' preference or a default name, then loads it or builds columns from field descriptors, and
' finally applies colour rules through RefreshColors. Most failures are caught and written to
' LogError instead of being raised.
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities

Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Private Methods "
    ''' <summary>
    ''' The appearance dialog exchanges flags as upper-cased strings, so the grid's Boolean and
    ''' InheritableBoolean values are turned into text such as "TRUE" before the dialog opens and
    ''' parsed back afterwards. The layout is saved whatever button closed the dialog.
    ''' </summary>
    Private Sub OpenAppearance()
        Try
            Dim dlg As New Gallanex.Common.GridEx.frmAppearance
            dlg.Grid = Me.GridEX_CustomTables
            dlg.ShowGroupByheader = Me.GridEX_CustomTables.GroupByBoxVisible.ToString.ToUpper
            dlg.ShowTotalRow = Me.GridEX_CustomTables.TotalRow.ToString.ToUpper
            dlg.ShowDialog(ParentForm)
            ' Only the exact text "TRUE" turns a setting on. A total row that was
            ' InheritableBoolean.Default goes in as "DEFAULT" and comes back as False on the next
            ' line.
            Me.GridEX_CustomTables.GroupByBoxVisible = IIf(dlg.ShowGroupByheader = "TRUE", True, False)
            If dlg.ShowTotalRow = "TRUE" Then Me.GridEX_CustomTables.TotalRow = InheritableBoolean.True Else Me.GridEX_CustomTables.TotalRow = InheritableBoolean.False
            Savelayouts(False)
        Catch ex As Exception
            LogError.Write(ex, "OpenAppearance")
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Try block, so exceptions from the dialog reach the caller. Only an OK
    ''' result recalculates the totals and forces the total row on, and the layout is not saved
    ''' here.
    ''' </summary>
    Private Sub OpenMathSums()
        Dim dlg As New Gallanex.Common.GridEx.frmMathSums(HostApplication, HostFramework, Me.GridEX_CustomTables, Me.EntityManager.ManagedEntity.Name)
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.RefreshMath()
            Me.GridEX_CustomTables.TotalRow = InheritableBoolean.True
        End If
    End Sub

    Private Sub OpenCustomizeColumns()
        Try
            ' Columns for every field descriptor of the child entity are added before the chooser
            ' opens, so the dialog works on a grid holding the entity's fields.
            CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEX_CustomTables, Me.ChildEntityManager, False, False)
            Dim oManager As Object = Me.ChildEntityManager
            Dim odsChildEntitiesColumns As Preferences_Impact = Nothing
            ' The preferences object is built from a folder under the user's Documents path plus
            ' the workgroup path. OpenColumnLayouts and LoadLayouFiles build it the same way.
            odsChildEntitiesColumns = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            Dim oDSChildSubItems As DataSet = odsChildEntitiesColumns.GetSubEntitiesDataSet(Me.HostFramework)
            Dim dialog As New Gallanex.Common.GridEx.frmSelectColumnsGeneric(Me.HostApplication, Me.HostFramework, Me.GridEX_CustomTables, ACTData.ACTTableName.TBL_CUSTOM, Nothing, oManager, Me.oDSsubItems, oDSChildSubItems, odsChildEntitiesColumns)
            Dim dr As System.Windows.Forms.DialogResult = DialogResult.Cancel
            dr = dialog.ShowDialog(Me.ParentForm)
            ' OK saves the layout silently and rebinds through EntityBindingSource. Yes does
            ' nothing, and any other result leaves the grid as the dialog left it, without saving.
            Select Case dr
                Case System.Windows.Forms.DialogResult.OK
                    Me.Savelayouts(False)
                    RefreshUI(EntityBindingSource)
                Case System.Windows.Forms.DialogResult.Yes

            End Select
        Catch ex As Exception
            LogError.Write(ex, "CustomizeColumns")
        End Try
    End Sub

    ''' <summary>
    ''' The active layout is saved before the manager opens, so edits made on the grid are not lost
    ''' when another layout is chosen.
    ''' </summary>
    Private Sub OpenColumnLayouts(ByVal lAddingNew As Boolean)
        Try
            'Save current active layout
            Savelayouts(False)
            Dim dlg As New Gallanex.Common.Views.frmLayoutGridExManagerChild(Me.HostApplication, Me.HostFramework, Me.EntityManager.ManagedEntity.Name, Me.GridEX_CustomTables, lAddingNew)

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                'We'v changed active layout, set that up

                Dim oCurrentPrefs As Preferences_Impact = Nothing
                oCurrentPrefs = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                ' The preference key is "<parent>.<child>.Child.Layout" and the value is
                ' "<parent>.<selected item>.Layout". For parent "Contact", child "Orders" and
                ' selection "Sales", the key is "Contact.Orders.Child.Layout" and the value is
                ' "Contact.Sales.Layout". LoadLayouFiles then appends that value to the shared
                ' preference folder.
                PreferencesEntity.SetValue(EntityManager.ManagedEntity.Name & "." & Me.ChildEntityManager.ManagedEntity.Name & ".Child.Layout", Me.EntityManager.ManagedEntity.Name & "." + dlg.ListBox1.SelectedItem & ".Layout")
                LoadLayouFiles()
            End If
            ' The UI is refreshed and the dialog closed whether or not a new layout was picked.
            Me.RefreshUI()
            dlg.Close()

        Catch ex As Exception
            LogError.Write(ex, "OpenColumnLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' The context menu is closed and pending messages are processed so the menu is gone before the
    ''' grid sorts. Any existing sort keys are dropped, leaving a single key on the column under the
    ''' menu.
    ''' </summary>
    Private Sub SortDescending()
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        Me.GridEX_CustomTables.RootTable.SortKeys.Clear()
        Dim sortKey As New GridEXSortKey
        sortKey.Column = CurrentGridEXColumn
        sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        Me.GridEX_CustomTables.RootTable.SortKeys.Add(sortKey)
    End Sub

    ''' <summary>
    ''' This mirrors SortDescending. Any existing sort keys are replaced by one ascending key on
    ''' CurrentGridEXColumn.
    ''' </summary>
    Private Sub SortAscending()
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        Me.GridEX_CustomTables.RootTable.SortKeys.Clear()
        Dim sortKey As New GridEXSortKey
        sortKey.Column = CurrentGridEXColumn
        sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
        Me.GridEX_CustomTables.RootTable.SortKeys.Add(sortKey)
    End Sub

    ''' <summary>
    ''' Column auto-resize is switched off first so the width fitted to the current column is not
    ''' overridden by the grid stretching columns to its own width.
    ''' </summary>
    Private Sub ColumnsBestFit()
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        Me.GridEX_CustomTables.ColumnAutoResize = False
        Me.CurrentGridEXColumn.AutoSize()
    End Sub

    ''' <summary>
    ''' This does the same as ColumnsBestFit, but for every column of the grid at once.
    ''' </summary>
    Private Sub ColumnsBestFitAll()
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        Me.GridEX_CustomTables.ColumnAutoResize = False
        Me.GridEX_CustomTables.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' This toggles auto-resize. When it becomes off, each visible column gains 5 in width, so a
    ''' visible column 100 wide becomes 105, while hidden columns keep their widths.
    ''' </summary>
    Private Sub ColumnsAutoFit()
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        Me.GridEX_CustomTables.ColumnAutoResize = Not Me.GridEX_CustomTables.ColumnAutoResize
        If (Me.GridEX_CustomTables.ColumnAutoResize = False) Then
            For Each c As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_CustomTables.RootTable.Columns
                If c.Visible = True Then
                    c.Width += 5
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The menu text is compared with the exact caption "Freeze Column", and any other text
    ''' unfreezes every column. Each freeze adds one to FrozenColumns and moves the current column
    ''' to the last frozen slot. With 2 columns frozen, the count becomes 3 and the column moves to
    ''' position 2.
    ''' </summary>
    Private Sub ColumnsPinned(ByVal sText As String)
        Me.UiContextMenu2.Close()
        Application.DoEvents()
        If sText = "Freeze Column" Then
            Me.GridEX_CustomTables.ColumnAutoResize = False

            Me.GridEX_CustomTables.FrozenColumns += 1
            Me.CurrentGridEXColumn.Position = Me.GridEX_CustomTables.FrozenColumns - 1
            System.Windows.Forms.MessageBox.Show("The column is now pinned to the far left side of the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.GridEX_CustomTables.FrozenColumns = 0
        End If
    End Sub

    ''' <summary>
    ''' The column under the context menu is edited in place through EditColumnsDetails, which is
    ''' not in add mode.
    ''' </summary>
    Private Sub ColumnEditDetails()

        Me.UiContextMenu2.Close()
        Application.DoEvents()
        EditColumnsDetails(Me.CurrentGridEXColumn)
    End Sub

    Private Sub ColumnsAddNew()
    End Sub

    ''' <summary>
    ''' In add mode the passed column is ignored and replaced by a new one. Its GUID key cannot
    ''' clash with existing column keys, and its TBL_CUSTOM tag marks it for the custom table. The
    ''' new column joins the grid only if the dialog returns OK, so a cancel discards it.
    ''' </summary>
    Private Sub EditColumnsDetails(ByVal column As Janus.Windows.GridEX.GridEXColumn, Optional ByVal lAddNew As Boolean = False)
        Try
            Dim dlg As New Gallanex.Common.GridEx.frmSelectColumnEdit(Me.HostApplication, Me.HostFramework)
            If lAddNew Then
                column = New Janus.Windows.GridEX.GridEXColumn
                column.Caption = "Untitled"
                column.DataMember = ""
                column.Key = System.Guid.NewGuid.ToString
                column.Tag = "TBL_CUSTOM"
                column.ShowInFieldChooser = True
                column.MaxLines = 5
                column.Visible = True
                column.DefaultGroupInterval = Nothing
                dlg.SetNewValues(column)
            Else
                ' For an existing column, the dialog is loaded from the column along with the
                ' child and parent entity names.
                dlg.SetValues(column, Me.ChildEntityManager.ManagedEntity.Name, Me.EntityManager.ManagedEntity.Name)
            End If

            ' On OK, every edited property is copied from the dialog back onto the column object.
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                column.Caption = dlg.GetCaption
                column.ColumnType = dlg.GetColumnType
                If dlg.getDisplayButton Then
                    column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Auto
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.BrowseButton
                Else
                    column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.TextBox
                End If
                column.DataMember = dlg.GetDataMember
                column.CellStyle.BackColor = dlg.GetColumColor

                Dim sMath As String = dlg.GetMathSelection
                Select Case sMath
                    Case "Average"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Avg
                    Case "Count"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Count
                    Case "Max"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Max
                    Case "Min"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Min
                    Case "None"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None
                    Case "StdDeviation"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.StdDeviation
                    Case "Sum"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    Case "ValueCount"
                        column.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.ValueCount
                End Select
                ' The tooltip on the column header shows the math field chosen in the dialog.
                column.HeaderToolTip = dlg.GetMathField
                column.DefaultGroupInterval = dlg.GetGroupSelection

                Dim sCase As String = dlg.GetCasing
                Select Case sCase
                    Case "Lower"
                        column.CharacterCasing = CharacterCasing.Lower
                    Case "Normal"
                        column.CharacterCasing = CharacterCasing.Normal
                    Case "Upper"
                        column.CharacterCasing = CharacterCasing.Upper
                End Select
                column.FormatString = dlg.GetFormatString
                ' One format string is used for both the cells and the total row, so totals
                ' display like the values in the column.
                column.TotalFormatString = dlg.GetFormatString
                column.InputMask = dlg.GetInputMask
                ' Header line count is a property of the whole root table, not of one column. A
                ' column that has just been created has no GridEX yet, so in add mode this step is
                ' skipped.
                If Not column.GridEX Is Nothing Then column.GridEX.RootTable.HeaderLines = dlg.GetMultiLineCaptionValue
                column.MaxLines = dlg.GetMultiLineValue
                column.WordWrap = True

                ' Only new columns are added here, because edited columns are already in the grid.
                ' The layout is then saved and the UI refreshed.
                If lAddNew Then
                    Me.GridEX_CustomTables.RootTable.Columns.Add(column)
                End If
                Savelayouts(False)
                Me.RefreshUI(False)

            End If

        Catch ex As Exception
            LogError.Write(ex, "EditColumnsDetails")
        End Try
    End Sub

#Region " Layouts "
    ''' <summary>
    ''' FileMode.Create replaces any existing layout file. Errors, including an unset path, are
    ''' logged rather than raised, and the confirmation box appears only when requested.
    ''' </summary>
    Private Sub Savelayouts(ByVal lDisplayMessge As Boolean)
        Try
            Dim objStream As New System.IO.FileStream(Me.LayoutFileNameandPath, System.IO.FileMode.Create)
            Me.GridEX_CustomTables.SaveLayoutFile(objStream)
            objStream.Close()
            If lDisplayMessge Then
                MessageBox.Show("The layout has been saved.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveLayouts")
        End Try
    End Sub


    ''' <summary>
    ''' The layout path is resolved inside the shared preference folder. By default the file name is
    ''' "&lt;parent&gt;.&lt;ACTCustomTable&gt;.Child", so parent "Contact" with table "Orders" gives
    ''' "Contact.Orders.Child".
    ''' </summary>
    Private Sub LoadLayouFiles()
        Dim lColumnContainsData As Boolean = False
        Try
            Dim sPatH = String.Empty

            Dim odsChildEntitiesColumns As Preferences_Impact = Nothing
            odsChildEntitiesColumns = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

            sPatH = odsChildEntitiesColumns.PreferenceFolderShared
            Me.LayoutFileNameandPath = sPatH & Me.EntityManager.ManagedEntity.Name & "." & ACTCustomTable & ".Child"
            If Me.PreferencesEntity.GetValue(Me.EntityManager.ManagedEntity.Name & "." + Me.ChildEntityManager.ManagedEntity.Name + ".Child.Layout") Is String.Empty Then
                Me.LayoutFileNameandPath = sPatH & Me.EntityManager.ManagedEntity.Name & "." & ACTCustomTable & ".Child"
            Else
                ' A stored layout name is used only if that file exists. Otherwise the default
                ' name is used.
                Me.LayoutFileNameandPath = sPatH & Me.PreferencesEntity.GetValue(Me.EntityManager.ManagedEntity.Name & "." + Me.ChildEntityManager.ManagedEntity.Name + ".Child.Layout")
                If Not System.IO.File.Exists(Me.LayoutFileNameandPath) Then
                    Me.LayoutFileNameandPath = sPatH & Me.EntityManager.ManagedEntity.Name & "." & ACTCustomTable & ".Child"
                End If
            End If

            ' With no layout file, the columns come straight from the child entity's field
            ' descriptors.
            If System.IO.File.Exists(Me.LayoutFileNameandPath) Then
                GridExFunctions.GridExLoadLayouts(Me.LayoutFileNameandPath, "", Me.GridEX_CustomTables, Me.HostFramework, "", ACTData.ACTTableName.TBL_CUSTOM, Me.ChildEntityManager)
            Else
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEX_CustomTables, Me.ChildEntityManager, False, False)
            End If

            ' If columns exist but none is visible, AddColumnsFromFieldDescriptors runs again with
            ' its fourth argument set to True. A grid with no columns at all is left as it is.
            For Each c As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_CustomTables.RootTable.Columns
                If c.Visible Then
                    lColumnContainsData = True
                    Exit For
                End If
            Next
            If lColumnContainsData = False And Me.GridEX_CustomTables.RootTable.Columns.Count <> 0 Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEX_CustomTables, Me.ChildEntityManager, True, False)
            End If
            ' Colour rules are read from "<ACTCustomTable>.ColorRules.xml" in the same shared
            ' folder, and only when ApplyColorRules is on and that file exists.
            If Me.ApplyColorRules = True Then
                If System.IO.File.Exists(sPatH & ACTCustomTable & ".ColorRules.xml") Then
                    RefreshColors(sPatH & ACTCustomTable & ".ColorRules.xml")
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadLayouFiles")
        End Try
    End Sub

    ''' <summary>
    ''' Menu captions come from the custom table name and the child entity's display name, and all
    ''' three "New" items get the same text. Failures are logged with the parent entity name.
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            Me.mnuEntity.Text = Me.ACTCustomTable
            mnuEntityNew1.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
            mnuEntityNew2.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
            mnuEntityNew3.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
            Me.GridEX_CustomTables.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
            Me.GridEX_CustomTables.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
        Catch ex As Exception
            LogError.Write(ex, "AttachedToCustom:LoadPreferences: " & Me.EntityManager.ManagedEntity.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each rule row is converted into a format condition. A row that fails to convert is marked
    ''' disabled in memory and the user is told which rule failed, using Column2, or "unknown" when
    ''' it is null. Loading continues with the remaining rules.
    ''' </summary>
    Private Sub RefreshColors(ByVal ColorFilename As String)
        Try
            Dim oFileRules As New Gallanex.Common.GridEx.Rules
            oFileRules.Tables("Rules").Rows.Clear()
            oFileRules.ReadXml(ColorFilename)

            Dim rules As New System.Collections.ArrayList

            For Each ruleRow As DataRow In oFileRules.Tables("Rules").Rows
                Try
                    rules.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBaseCon(Me.GridEX_CustomTables, ruleRow, 0))
                Catch ex As Exception
                    ruleRow.Item("isEnabled") = False
                    ruleRow.AcceptChanges()
                    If ruleRow.Item("Column2") Is System.DBNull.Value Then
                        Windows.Forms.MessageBox.Show("Could not apply color rule: unknown.", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Windows.Forms.MessageBox.Show("Could not apply color rule: " + ruleRow.Item("Column2") + ".", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
            Next ruleRow

            ' Rules are ordered with the invariant culture and string-sort comparison, so the
            ' order does not depend on the user's locale.
            Dim ci As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim sort As New Gallanex.Common.GridEx.Sorting.ColumnKeySort(ci, Globalization.CompareOptions.StringSort)
            rules.Sort(sort)

            ' Existing conditions are cleared and then rebuilt. Only enabled rules with a non-null
            ' Value1 are added, and an In rule whose Value1 is blank or whitespace is skipped.
            If Not Me.GridEX_CustomTables.RootTable Is Nothing Then
                Me.GridEX_CustomTables.RootTable.FormatConditions.Clear()
                For Each oCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In rules
                    Try
                        If oCondition.Enabled = True Then
                            If Not oCondition.Value1 Is Nothing Then
                                If oCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.In And oCondition.Value1.ToString.Trim = String.Empty Then
                                Else
                                    Me.GridEX_CustomTables.RootTable.FormatConditions.Add(oCondition)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Two known exceptions are matched by their message text and ignored. Any
                        ' other failure on a single condition is logged and the loop goes on.
                        Select Case ex.Message
                            Case "Value does not fall within the expected range."
                            Case "Collection was modified; enumeration operation may not execute."
                            Case Else
                                LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                        End Select
                    End Try
                Next oCondition
            End If

        Catch ex As Exception
            ' Outside the loop, only the collection-modified message is ignored, and every other
            ' error is logged along with the colour file name.
            Select Case ex.Message
                Case "Collection was modified; enumeration operation may not execute."
                Case Else
                    LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
            End Select
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
