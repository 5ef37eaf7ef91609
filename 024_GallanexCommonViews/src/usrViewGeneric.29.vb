' Supplies the list view's record navigation, row coloring, document merge, export, layout dialogs
' and group expansion, all working on the current row and selection of usrGridExGeneric.GridEX.
' The navigation methods save the current sub item through SubItemSave before moving Row, then
' refresh the menus through SetMenuConditions. The merge and designer paths remove the host
' application handlers before opening their modal windows and add them back afterwards. The grid
' event handlers are handled the same way around the column layout manager. Row colors are written
' to the sub entity field with alias "ColorInList" and painted straight onto the grid row.
' ExpandMode holds the expand step between calls.
Imports Act.Framework
Imports Act.Framework.Mime
Imports Act.Framework.General
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Features
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities


Imports Janus.Data
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.EditControls
Imports Janus.Windows.TabControl
Imports Janus.Windows.ListBar
Imports Janus.Windows.CalendarCombo
Imports System.IO
Imports DevComponents.DotNetBar
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Methods . "

#Region " Record Navigate Methods . "

    ''' <summary>
    ''' Saves pending edits on the current item first, then moves up one row. At row 0, or with no
    ''' current row (-1), the Row &gt; 0 test leaves the position unchanged, so the index can never
    ''' go below 0. The cursor is reset to the default whether or not a move took place.
    ''' </summary>
    Private Sub NavigationMoveBack()
        Try
            Me.SubItemSave(Me.EntityBindingSource, New EventArgs)
            If Me.usrGridExGeneric.GridEX.Row > 0 Then
                Me.usrGridExGeneric.GridEX.Row = Me.usrGridExGeneric.GridEX.Row - 1
                Me.usrGridExGeneric.GridEX.EnsureVisible()
                Me.SetMenuConditions()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveBack")
        End Try
    End Sub

    ''' <summary>
    ''' Saves only when there is a current row (Row &gt; -1), while Back, Next and Last call
    ''' SubItemSave unconditionally. It then jumps to row 0 if a data source is bound. Unlike Back
    ''' and Next, it does not call EnsureVisible.
    ''' </summary>
    Private Sub NavigationMoveFirst()
        Try
            '--- save any changes 
            If Me.usrGridExGeneric.GridEX.Row > -1 Then
                Me.SubItemSave(Me.EntityBindingSource, New EventArgs)
            End If

            '--- set Row
            If Me.usrGridExGeneric.GridEX.DataSource IsNot Nothing Then
                Me.usrGridExGeneric.GridEX.Row = 0
                Me.SetMenuConditions()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveFirst")
        End Try
    End Sub

    ''' <summary>
    ''' With no current row (-1), it selects row 0 only if the grid has rows, and that branch skips
    ''' EnsureVisible and SetMenuConditions. Otherwise it advances only while a next row exists.
    ''' With RowCount 5: Row 3 gives 5 &gt; 4, so Row becomes 4; Row 4 gives 5 &gt; 5, which is
    ''' false, so nothing moves.
    ''' </summary>
    Private Sub NavigationMoveNext()
        Try
            Me.SubItemSave(Me.EntityBindingSource, New EventArgs)

            If Me.usrGridExGeneric.GridEX.Row < 0 Then
                If Me.usrGridExGeneric.GridEX.RowCount > 0 Then
                    Me.usrGridExGeneric.GridEX.Row = 0
                End If
            Else
                If Me.usrGridExGeneric.GridEX.RowCount > Me.usrGridExGeneric.GridEX.Row + 1 Then
                    Me.usrGridExGeneric.GridEX.Row = Me.usrGridExGeneric.GridEX.Row + 1
                    Me.usrGridExGeneric.GridEX.EnsureVisible()
                    Me.SetMenuConditions()
                End If
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveNext")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Row to RowCount - 1 when a data source is bound. For an empty bound list this is -1,
    ''' meaning no current row.
    ''' </summary>
    Private Sub NavigationMoveLast()
        Try
            Me.SubItemSave(Me.EntityBindingSource, New EventArgs)

            '--- set Row
            If Me.usrGridExGeneric.GridEX.DataSource IsNot Nothing Then
                Me.usrGridExGeneric.GridEX.Row = Me.usrGridExGeneric.GridEX.RowCount - 1
                Me.SetMenuConditions()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveLast")
        End Try
    End Sub

    ''' <summary>
    ''' Edit, Duplicate and Delete are switched together. They are enabled only when something is
    ''' selected and the current row (GetRow()) is a Record row. A selected group or other
    ''' non-record row disables all three.
    ''' </summary>
    Private Sub mnuEntity_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEntity.Popup
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            Me.mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            If Me.usrGridExGeneric.GridEX.GetRow().RowType = Janus.Windows.GridEX.RowType.Record Then
                Me.mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        End If
    End Sub
#End Region

#Region " Color : Methods "

    ''' <summary>
    ''' Passing -1 for both arguments makes OpenColorRules take its positions from
    ''' GridEX_ColorRules.
    ''' </summary>
    Private Sub mnuColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuColor.Click
        Me.OpenColorRules(-1, -1)
    End Sub

    ''' <summary>
    ''' ColorControlSelected is never assigned, so the apply-color picker is set to the default
    ''' Color value each time the menu opens.
    ''' </summary>
    Private Sub mnuColor_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuColor.Popup
        Try
            Dim ColorControlSelected As Color

            With Me.ContextMenuGeneric.Commands("mnuColorApply")
                Dim ucb As UIColorPicker = CType(.GetUIColorPicker, UIColorPicker)
                ucb.SelectedColor = ColorControlSelected
            End With
        Catch ex As Exception
            LogError.Write(ex, "mnuColor_Popup")
        End Try
    End Sub

    ''' <summary>
    ''' Not bound with Handles here, so it only runs where it is attached as a delegate, and sender
    ''' must be a UIColorPicker. The menu is closed before the modal ColorDialog opens. The dialog
    ''' starts at the picker's current color, and the picker changes only when the user confirms
    ''' with OK.
    ''' </summary>
    Private Sub MoreColorsButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.ContextMenuGeneric.Close()

        Dim button As UIColorPicker = sender
        Me.ColorDialog1.Color = button.SelectedColor
        If (Me.ColorDialog1.ShowDialog() = DialogResult.OK) Then
            button.SelectedColor = Me.ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Resets the picker to white after closing the menu.
    ''' </summary>
    Private Sub AutomaticColorsButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.ContextMenuGeneric.Close()

        Dim button As UIColorPicker = sender
        button.SelectedColor = Color.White
    End Sub

    ''' <summary>
    ''' Fires for value changes on any command control, but only the mnuColorApply key is handled;
    ''' the Select compares keys in upper case, so case is ignored. The chosen color is stored on
    ''' the current row's sub entity, persisted, then painted on the row. A
    ''' PermissionDeniedException from the write or update is shown to the user, and other errors
    ''' are only logged.
    ''' </summary>
    Friend Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        Dim BlankColor As Color
        Me.ContextMenuGeneric.Close()

        Try
            Select Case e.Command.Key.ToUpper
                Case Me.mnuColorApply.Key.ToUpper
                    ' Needs a current row; with Row = -1 nothing is written.
                    If Me.usrGridExGeneric.GridEX.Row > -1 Then
                        Dim oSubEntityDur As CustomSubEntityGallanex = Me.GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow)
                        If oSubEntityDur IsNot Nothing Then
                            ' Keeps the index of the row being recolored in the shared
                            ' _TempEditingRow field.
                            _TempEditingRow = Me.usrGridExGeneric.GridEX.Row
                            ' Searches the custom field descriptors for the alias "ColorInList".
                            ' Exit For stops at the first match, so only one field is written.
                            For Each f As CustomEntityFieldDescriptor In Me.EntityManager.GetCustomEntityFieldDescriptors()
                                If CStr(f.Alias) = "ColorInList" Then
                                    ' The comparison is made on string forms of the ARGB integers.
                                    ' An ARGB value equal to -16777216 is stored as 0; any other
                                    ' color is stored as its ARGB integer.
                                    If CStr(e.Command.ControlValue.ToArgb) = CStr(-16777216) Then
                                        f.SetValue(oSubEntityDur, 0)
                                    Else
                                        f.SetValue(oSubEntityDur, CInt(e.Command.ControlValue.ToArgb))
                                    End If

                                    ' Persists the sub entity before the grid is repainted, so a
                                    ' failed update leaves the row's old color on screen.
                                    oSubEntityDur.Update()

                                    Dim Row1 As GridEXRow
                                    Dim RowFormat As New GridEXFormatStyle

                                    ' Builds a new format style with only BackColor set and
                                    ' assigns it to the current row. This makes the color visible
                                    ' without reloading the list; the selection is then cleared.
                                    Row1 = Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row)
                                    RowFormat.BackColor = IIf(e.Command.ControlValue Is Nothing, BlankColor, CType(e.Command.ControlValue, Color))
                                    Row1.RowStyle = RowFormat
                                    Me.usrGridExGeneric.GridEX.SelectedItems.Clear()
                                    Exit For
                                End If
                            Next
                        End If

                    End If
            End Select
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CommandControlValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each argument of -1 means "use GridEX_ColorRules's own value" (Row or FirstRow); any other
    ''' value is passed through. The rules array, the grid, the rules dataset and the rules table
    ''' name from preferences are handed to the form. Whatever the dialog result, the form is
    ''' disposed and colors are reloaded from PreferencesEntity.ColorRulesFileName.
    ''' </summary>
    Private Sub OpenColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim oCB As New frmColorRulesGeneric
            oCB.AryConditions = AryColorRules
            oCB.oGrid = Me.usrGridExGeneric.GridEX
            If Not CurrentRow = -1 Then
                oCB.CurrentRow = CurrentRow
            Else
                oCB.CurrentRow = GridEX_ColorRules.Row
            End If

            If Not FirstRow = -1 Then
                oCB.FirstRow = FirstRow
            Else
                oCB.FirstRow = GridEX_ColorRules.FirstRow
            End If

            oCB.oDataSetRule = Me.oDSColorsRule

            oCB.TableNameRule = PreferencesEntity.ColorRulesFileName

            oCB.ShowDialog(Me.usrGridExGeneric.GridEX.RootTable)
            oCB.Dispose()
            RefreshColors(PreferencesEntity.ColorRulesFileName, True)
        Catch ex As Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub

#End Region

#Region " Document Merge Methods . "

    ''' <summary>
    ''' Merges each selected record row into a document through frmDialogPrintEntity, one dialog
    ''' instance per row. Host handlers are removed for the duration. bHandlersRemoved makes the
    ''' Finally block close the progress bar, re-add the handlers and restore the cursor only when
    ''' the removal actually happened. CreateTypeDefault, the selection count and the running
    ''' counter are passed to every dialog.
    ''' </summary>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
        Dim cursorCurrent As Cursor = Nothing
        Dim bHandlersRemoved As Boolean = False
        Try
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                '--- Clear host handlers
                Me.RemoveHostAppplicationHandlers()
                bHandlersRemoved = True

                ' The progress bar appears only for more than five selected items. With 6 items it
                ' shows, with Maximum 6; with 5 items no bar is created.
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                    Me.oProgressBar = New frmProgressBar
                    Me.oProgressBar.Text = "Gallanex.UI.Impact.v4: Merging"
                    Me.oProgressBar.Visible = True
                    Me.oProgressBar.ProgressBar1.Value = 0
                    Me.oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    Me.oProgressBar.Show()
                    Me.oProgressBar.Refresh()
                End If

                ' The previous cursor is kept so Finally can restore it after the wait cursor.
                cursorCurrent = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                Dim CounterSelectedItems As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                Dim CounterCurrent = 0
                Dim AlwaysUseSetting As Boolean = False

                '--- Use row changed instead so that this merge works on item selected from list.
                For Each row As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                    ' The counter advances for every selected item, including non-record rows. If
                    ' the first selected item is a group row, no record row ever has
                    ' CounterCurrent = 1. Every record row then takes the second branch and shows
                    ' its own dialog, because AlwaysUseSetting stays False.
                    CounterCurrent = CounterCurrent + 1
                    If row.RowType = RowType.Record Then
                        '--- I know that some of these vars are not set.
                        '--- I have set the ones that when a sub item is used as the root use those.

                        If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                        Dim oSubEntityDur As CustomSubEntityGallanex = Nothing
                        Dim oSubEntItemDataGuid As Guid
                        Dim oParentSubEntityDur As CustomSubEntityGallanex = Nothing

                        Dim oSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                        ' Cases with no body do nothing in VB. Only a Note host table reaches the
                        ' lookup, so for the other listed tables the sub entity, its parent and
                        ' the parent manager stay Nothing when passed to the dialog.
                        Select Case Me.HostTableName
                            Case ACTTableName.Company
                            Case ACTTableName.Contact
                            Case ACTTableName.Address
                            Case ACTTableName.Activity
                            Case ACTTableName.Opportunity
                            Case ACTTableName.[Group]
                            Case ACTTableName.CompanyContact
                            Case ACTTableName.Note
                                ' The row's GUID is read from the RecordGUIDColumnKey column. It
                                ' is used to load the sub entity, then the parent item and the
                                ' parent's manager through the host framework.
                                oSubEntItemDataGuid = New System.Guid(row.GetRow().DataRow(RecordGUIDColumnKey).ToString)
                                oSubEntityDur = CustomSubEntity.GetCustomSubEntityByGuid(oSubEntItemDataGuid, Me.EntityManager)
                                oParentSubEntityDur = CustomSubEntity.GetParentEntityItem(Me.HostFramework, oSubEntityDur, Me.EntityManager)
                                oSubEntityManager = CustomSubEntity.GetParentEntityManager(Me.HostFramework, oSubEntityDur, Me.EntityManager)
                        End Select

                        '--- Document Merge Window.
                        Using oPrint As New frmDialogPrintEntity(Me.HostFramework, _
                                                                   Me.EntityViewMode, _
                                                                   Me.EntityTabMode, _
                                                                   CStr(Me.HostTableName), _
                                                                   String.Empty, _
                                                                   row.GetRow().DataRow.Row, _
                                                                   oSubEntityDur, _
                                                                   Me.EntityManager, _
                                                                   oParentSubEntityDur, _
                                                                   oSubEntityManager, _
                                                                   Me.EntityList, _
                                                                   Me.EntityManager, _
                                                                   Nothing, _
                                                                   Nothing, _
                                                                   Me.HostApplication.ApplicationState.CurrentContact, _
                                                                   Me.HostApplication.ApplicationState.CurrentCompany, _
                                                                   Me.HostApplication.ApplicationState.CurrentGroup, _
                                                                   Me.Preferences, _
                                                                   Me.PreferencesEntity, _
                                                                   CreateTypeDefault, _
                                                                   CounterSelectedItems, _
                                                                   CounterCurrent)

                            ' The first row always shows the dialog. OK records whether its
                            ' settings apply to all rows, and Cancel ends the whole merge. On
                            ' later rows, if that choice was made, PrintDocument runs without a
                            ' dialog. Otherwise the dialog is shown again, and Cancel ends the
                            ' loop.
                            If CounterCurrent = 1 Then
                                If oPrint.ShowDialog = DialogResult.OK Then
                                    AlwaysUseSetting = oPrint.UseSettingForAllRows
                                Else

                                    Exit For
                                End If
                            Else
                                If AlwaysUseSetting = False Then
                                    '--- Document Merge Window.
                                    If oPrint.ShowDialog = DialogResult.OK Then

                                    Else
                                        Exit For
                                    End If
                                Else
                                    oPrint.PrintDocument()
                                End If
                            End If
                        End Using


                    Else
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "MergeDocument")
        Finally
            If bHandlersRemoved Then
                If oProgressBar IsNot Nothing Then oProgressBar.Close()

                Me.AddHostAppplicationHandlers()

                Cursor.Current = cursorCurrent
            End If
        End Try
    End Sub

#End Region

#Region " Export to Excel "

    ''' <summary>
    ''' Export is refused with a message unless the host framework allows the list-view Excel export
    ''' feature. The file goes to export.xls in the user's Personal folder. The exporter returns the
    ''' path it actually wrote, and only a path that exists is opened in Excel through late-bound
    ''' COM automation. Every exception, whatever its cause, is reported with the same message about
    ''' the previous export still being open.
    ''' </summary>
    Private Sub Export2Excel()
        Try
            '-- 08.30.10.H : Checking Entitlement
            If Me.HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim ExcelSheet As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            '--- 4/13/2010 Replaced Export to Excel...
            ExcelSheet = ExcelSheet + "\export.xls"
            ' The returned path replaces the requested one, so the file check and Excel use
            ' whatever path the exporter reports.
            ExcelSheet = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(Me.usrGridExGeneric.GridEX, ExcelSheet)

            If System.IO.File.Exists(ExcelSheet) Then
                Dim objexcel As Object
                ' CreateObject gives a late-bound object, so Workbooks.Open and Visible are
                ' resolved at run time.
                objexcel = CreateObject("Excel.Application")
                objexcel.Workbooks.Open(ExcelSheet)
                objexcel.Visible = True
                objexcel = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
        End Try
    End Sub


#End Region

#Region " Export Export "

    ''' <summary>
    ''' Uses the same feature check as Export2Excel. The export helper receives the grid and
    ''' oDSEntityItems and returns a file path. Process.Start opens that file with the application
    ''' associated with its type. If the helper returns a path that does not exist, including an
    ''' empty string, nothing is opened.
    ''' </summary>
    Private Sub GridExExportClick()
        Try
            '-- 08.30.10.H : Checking Entitlement
            If Me.HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim directoryFilename As String = ""

            '--- 4/13/2010 Replaced Export to Excel...
            directoryFilename = Gallanex.Common.GridEx.GridExFunctions.Export(Me.usrGridExGeneric.GridEX, Me.oDSEntityItems)

            If System.IO.File.Exists(directoryFilename) Then
                System.Diagnostics.Process.Start(directoryFilename)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try
    End Sub

#End Region

#Region " Open: Column Layouts "

    ''' <summary>
    ''' The current layout is saved and the grid event handlers are removed before the layout
    ''' manager opens; they are added back after it closes or on error. On both OK and Cancel the
    ''' current layout file name is rebuilt from ListBox1's selected item. Only OK reloads the
    ''' layout and the open filter panel.
    ''' </summary>
    Private Sub OpenColumnLayouts(ByVal lAddingNew As Boolean)
        Try
            '----8/1/12 copying these because i cant access them from frmLayoutGridExmanager
            Me.LayoutSaveGridEx()
            Me.mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

            Me.GridEXRemoveHandlers()

            Dim frms As New frmLayoutGridExmanager(Me.HostApplication, Me.HostFramework, Me.HostTableName, Me, Me.EntityManager, Me.Preferences, Me.PreferencesEntity, lAddingNew)
            If frms.ShowDialog = DialogResult.OK Then
                ' Split view and list-only view keep separate current layout names. With shared
                ' preferences the entity name is prefixed: entity "Orders" with item "Default"
                ' gives "Orders.Default.Layout"; without shared preferences it gives
                ' "Default.Layout".
                If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.ContainerSplit Then
                    If Me.PreferencesEntity.SharedPreferences Then
                        CurrentGridExLayoutFileNameBothView = Me.PreferencesEntity.EntityName + "." + frms.ListBox1.SelectedItem + ".Layout"
                    Else
                        CurrentGridExLayoutFileNameBothView = frms.ListBox1.SelectedItem + ".Layout"
                    End If
                Else
                    If Me.PreferencesEntity.SharedPreferences Then
                        CurrentGridExLayoutFileNameListView = Me.PreferencesEntity.EntityName + "." + frms.ListBox1.SelectedItem + ".Layout"
                    Else
                        CurrentGridExLayoutFileNameListView = frms.ListBox1.SelectedItem + ".Layout"
                    End If
                End If

                Me.LayoutLoadGridEx()

                If Not Me.usrGridExGeneric.uiPanelFilter.Closed Then Me.UpdateQueryPanelUI(False)
            Else 'IF cancel... change the grid layout.

                If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.ContainerSplit Then
                    If Me.PreferencesEntity.SharedPreferences Then
                        CurrentGridExLayoutFileNameBothView = Me.PreferencesEntity.EntityName + "." + frms.ListBox1.SelectedItem + ".Layout"
                    Else
                        CurrentGridExLayoutFileNameBothView = frms.ListBox1.SelectedItem + ".Layout"
                    End If
                Else
                    If Me.PreferencesEntity.SharedPreferences Then
                        CurrentGridExLayoutFileNameListView = Me.PreferencesEntity.EntityName + "." + frms.ListBox1.SelectedItem + ".Layout"
                    Else
                        CurrentGridExLayoutFileNameListView = frms.ListBox1.SelectedItem + ".Layout"
                    End If
                End If



            End If

            ' Runs after either result: the layout list, handlers, filter editor and list are
            ' refreshed before the form is closed and disposed.
            Me.LoadGridExLayoutList()
            Me.GridEXAddHandlers()
            Me.usrGridExGeneric.FilterEditor1.Reload()
            Me.RefreshList()
            frms.Close()
            frms.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "OpenColumnLayouts")
            Me.GridEXAddHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' CurrentDetailsLayoutFileName changes only on OK and only if the form returns a different
    ''' layout. The split container controls, the layout list and the record list are rebuilt
    ''' whatever the result.
    ''' </summary>
    Private Sub OpenDesignerLayouts(ByVal lAddingNew As Boolean)
        '------ 1.1.09.B: added all preview and update buttons.
        Try
            Dim LayoutNameSelected As String = ""
            Dim Frm As New frmLayoutDetailsManager(Me.HostApplication, Me.HostFramework, Me, Me.EntityManager, Me.Preferences, Me.PreferencesEntity, lAddingNew, Me.CurrentDetailsLayoutFileName)
            If Frm.ShowDialog = DialogResult.OK Then
                If CurrentDetailsLayoutFileName <> Frm.SelectedLayout Then
                    CurrentDetailsLayoutFileName = Frm.SelectedLayout
                End If
            End If

            Me.SplitContainerControlsAdd(True)
            Me.LoadDetailsLayoutList()
            Me.RefreshList()
            Frm.Close()
            Frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "OpenDesignerLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' Attached as a delegate rather than through Handles. Before the designer opens, field
    ''' descriptor columns are added, the layout is saved and the host handlers are removed. The
    ''' designer is modal and owned by the parent form. OK saves and reloads the layout and
    ''' refreshes the list, Cancel saves preferences, and Yes opens the column layout manager in
    ''' add-new mode. The host handlers are re-added after any of these.
    ''' </summary>
    Private Sub OpenGridExDesigner(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.ContextMenuGeneric.Close()
            Me.LayoutAddColumnsFieldDescriptors()
            Me.LayoutSaveGridEx()
            Me.RemoveHostAppplicationHandlers()

            Dim frmDesigner As New frmGridExDesigner(Me.HostApplication, Me.HostFramework, Me.usrGridExGeneric.GridEX, Me.HostTableName, Me.EntityName, Me.EntityManager, Me.oDSEntityItems, Me.oDSSubEntities, Me.Preferences)
            Dim result As DialogResult = DialogResult.Cancel
            result = frmDesigner.ShowDialog(Me.ParentForm)
            frmDesigner.Dispose()

            If result = DialogResult.OK Then
                Me.LayoutSaveGridEx()
                Me.LayoutLoadGridEx()
                If Not Me.usrGridExGeneric.uiPanelFilter.Closed Then Me.UpdateQueryPanelUI(False)
                Me.RefreshList()
            ElseIf result = DialogResult.Cancel Then
                Me.SavePreferences()
            ElseIf result = DialogResult.Yes Then
                Me.OpenColumnLayouts(True)
            End If

            Me.AddHostAppplicationHandlers()
        Catch ex As Exception
            LogError.Write(ex, "OpenGridExDesigner")
        End Try
    End Sub

#End Region

#Region " Expand Rows: Methods "

    ''' <summary>
    ''' Needs at least one grouping; without one it offers to open the group-by dialog and returns.
    ''' In Table view each call performs the next step: ExpandMode 0 expands groups and 1 expands
    ''' records, each followed by setting GroupMode to Collapsed. Once ExpandMode reaches 2, Expand
    ''' is disabled and further calls match no case. In other views the cards are expanded and
    ''' ExpandMode is not touched.
    ''' </summary>
    Private Sub ExpandRows()
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Expanding rows only works when you have a goup selected. Would you like to create a group now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Me.OpenGroupBy()
                End If
                Exit Sub
            End If

            If Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.Table Then
                Me.mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Select Case Me.ExpandMode
                    Case 0
                        Me.usrGridExGeneric.GridEX.ExpandGroups()
                        Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
                        Me.ExpandMode += 1
                    Case 1
                        Me.usrGridExGeneric.GridEX.ExpandRecords()
                        Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
                        Me.ExpandMode += 1
                End Select

                If Me.ExpandMode = 2 Then Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrGridExGeneric.GridEX.ExpandCards()
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "ExpandRows")
        End Try
    End Sub

#End Region

#End Region

End Class
