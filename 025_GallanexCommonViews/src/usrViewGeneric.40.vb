' Routes every command click from the view's menus, toolbar and ribbon to the action it stands
' for, and also holds record navigation, the entity menu's enabled state and spreadsheet import. A
' click is first raised to subscribers through EventCommandClick, which can cancel it. If it is
' not cancelled, the command key picks a handler. A few entity commands set a flag that reloads
' the list after their handler has run. Navigation saves the bound item before moving the grid's
' current row, then refreshes the menu conditions, and import reloads the list once the import
' form closes.
#Region "  Imports  "

Imports Act.Framework.Common
Imports Act.Framework.Common.XMLSettings
Imports Act.Framework.CustomEntities
Imports Act.Framework.Security
Imports Janus.Windows.GridEX
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Janus.Data
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Janus.Windows
Imports Act.UI
Imports Act.Shared.Collections
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Dashboards
Imports Act.Framework.Events
Imports Act.Framework.Data

#End Region


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Command Manager - Command Click "

    ''' <summary>
    ''' The event argument is typed Object, so e.Command.Key is resolved late, at run time; each
    ''' Case compares it against a menu command's Key, and only the first matching branch runs.
    ''' </summary>
    Public Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Object) Handles UiCommandManager1.CommandClick
        ' Cancel starts False; a subscriber of EventCommandClick that sets it True stops all the
        ' built-in handling below.
        Dim Cancel As Boolean
        ' Despite its name this flag does not sort anything; when True it only causes a
        ' RefreshList after the chosen handler has finished.
        Dim doSort As Boolean = False

        RaiseEvent EventCommandClick(sender, e.command.key, Me, Cancel)

        If Cancel = True Then
            Exit Sub
        End If

        Select Case e.Command.Key

#Region " Dockable Windows "
            Case mnuHeaderChart.Key : ToggleChart()
            Case mnuHeaderPivot.Key : TogglePivot()
            Case mnuHeaderFilter.Key : TogglePanelFilter()
            Case mnuHeaderTagMode.Key : TogglePanelTagMode()
            ' The find panel toggle receives the literal text "TRUE" as its argument.
            Case mnuHeaderFind.Key : TogglePanelFind("TRUE")
            Case mnuHeaderGroupBy.Key : TogglePanelGroupBy()
#End Region

#Region " Designer "
            ' All designer entries open the same designer and differ only in the starting tab; the
            ' main, toolbar and columns entries all start on "TabColumns".
            Case mnuDesigner.Key : OpenDesigner("TabColumns")
            Case mnuDesignerToolbar.Key : OpenDesigner("TabColumns")
            Case mnuDesignerColumns.Key : OpenDesigner("TabColumns")
            Case mnuDesignerColorize.Key : OpenDesigner("TabColorRules")
            Case mnuDesignerStyle.Key : OpenDesigner("TabStyle")
            Case mnuDesignerChart.Key : OpenDesigner("TabChart")
            Case mnuDesignerPivots.Key : OpenDesigner("TabPivotTable")
            Case mnuDesignerData.Key : OpenDesigner("TabDataEntry")
#End Region

#Region " Scheduling "
            Case mnuActivityScheduleCall.Key : ScheduleActivityCall()
            Case mnuActivityScheduleMeeting.Key : ScheduleActivityMeeting()
            Case mnuActivityScheduleTodo.Key : ScheduleActivityToDo()
            ' The "other" activity entry reuses the call scheduler rather than a separate routine.
            Case mnuActivityScheduleOther.Key : ScheduleActivityCall()
#End Region

#Region " Math "
            Case mnuMathFunctions.Key : OpenMathFunctions()
#End Region

#Region " Move Rows "
            Case mnuMoveDown.Key : GridExRowMoveDown()
            Case mnuMoveUp.Key : GridExRowMoveUp()
#End Region

#Region " Help "
            ' Help entries open a web page in the default browser through the operating system
            ' shell.
            Case mnuHelpInteractive.Key : System.Diagnostics.Process.Start("http://www.vendor.example/HelpConsole2014/Impact/")
            Case mnuHelpForum.Key : System.Diagnostics.Process.Start("http://www.vendor.example/ACTAddonForum/")
#End Region

#Region " MapIt! "
            Case mnuMapItActivity.Key : OpenMapit()
#End Region

#Region " Menu Entity, Edit"
            ' The top-level entity button and Edit reload the list afterwards, while the New
            ' sub-item below explicitly leaves doSort False.
            Case mnuEntity.Key
                SubItemNew()
                doSort = True
            Case mnuEntityNew.Key : SubItemNew() : doSort = False
            Case mnuEntityEdit.Key
                SubItemEdit()
                doSort = True
            Case mnuEntityClear.Key : ActivityClear()
            Case mnuEntityChangeValues.Key : SubItemChangeValues()
            Case mnuEntityReassign.Key : SubItemReassign()
            Case mnuEntityReschedule.Key : SubItemReschedule()
            Case mnuEntityDelete.Key
                SubItemDelete()
                ' After a delete the grid is put back into single selection mode, whatever mode
                ' was active before.
                usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
            Case mnuEntityDuplicate.Key
                SubItemDuplicate(False)
                doSort = True
            Case mnuEntityDuplicatewithPattern.Key
                SubItemDuplicate(True)
                doSort = True

#End Region

#Region " Menu View "
            Case mnuResetPanels.Key : ResetToolbarandPanels()

            Case mnuViewToolbar.Key
                Try
                    ' The preference is stored as the text "TRUE" or "FALSE"; any value other than
                    ' "TRUE", including an unset one, switches the toolbar on, and LoadPreferences
                    ' then reapplies the stored settings. Failures are logged and not shown to the
                    ' user.
                    If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                        PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
                    Else
                        PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
                    End If
                    LoadPreferences()
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "New:SetToolbar")
                End Try

            Case mnuFind.Key
            Case mnuSort.Key : OpenSort()
            Case mnuExpand.Key : ExpandRows()
            Case mnuCollapse.Key : CollpaseRows()

            Case mnuDocument.Key : OpenDialogPrint(0)


            Case mnuOpenParent.Key : OpenParent()


            Case mnuGoToContact.Key : LookupContacts(True, False, True)
            Case mnuGotoNotAttached.Key : LookupContacts(True, True, True)

            Case mnuGoToContacts.Key : LookupContacts(True, False, True)
            Case mnuGoToCompanies.Key : LookupCompanies(True, False, True)
            Case mnuGotoGroups.Key : LookupGroups(True, False, True)
            Case mnuGotoOpportunities.Key : LookupOpportunities(True, False, True)

            Case mnuGoToCompaniesNotAttached.Key : LookupCompanies(True, True, True)
            Case mnuGotoGroupsNotAttached.Key : LookupGroups(True, True, True)
            Case mnuGotoOpportunitiesNotAttached.Key : LookupOpportunities(True, True, True)

            ' These menu entries reuse the button click handlers, passing Nothing for both sender
            ' and event arguments.
            Case mnuLookupSelected.Key : uibtnLookupSelected_Click(Nothing, Nothing)
            Case mnuOmitSelected.Key : uiBtnOmitSelected_Click(Nothing, Nothing)

            Case mnuEditMode.Key : ToggleEditMode()
            Case mnuTagMode.Key
                ' The new tag mode value is based on whether the panel is visible now, not on the
                ' stored preference; UpdatePanelTagMode then applies the stored value.
                If uiPanelTagMode.Visible = True Then
                    PreferencesEntity.SetValue("PanelTagMode", "FALSE")
                Else
                    PreferencesEntity.SetValue("PanelTagMode", "TRUE")
                End If
                UpdatePanelTagMode()

            Case mnuViewCardStyle.Key : ToggleCardStyleMode()

            Case mnuQueryManage.Key : FilterManager()
            Case mnuQuerySave.Key : FilterSave()
            Case mnuQueryClear.Key : FilterClear()

            Case mnuGroup.Key : OpenGroupBy()
            Case mnuFilter.Key : TogglePanelFilter()
            Case mnuQueryFilterRow.Key : FilterRow()

            Case mnuPrint.Key : Print()
            ' Two different commands share the same Excel export.
            Case mnuExport2Excel.Key, mnuExport.Key : Export2Excel()
            Case mnuImport.Key : ImportFromExcel()
            Case mnuSortMultiple.Key : OpenSort()
            Case mnuSortDescending.Key : SortDescending()
            Case mnuSortAscending.Key : SortAscending()

            Case mnuColumnsBestFit.Key : ColumnsBestFitAll()
            Case mnuColumnsBestFitAll.Key : ColumnsBestFitAll()
            Case mnuColumnsAutoFit.Key : ColumnsAutoFit()
            Case mnuColumnsAddNew.Key : ColumnsAddNew()
            ' The frozen-columns handler receives the menu item's current caption text.
            Case mnuColumnsFrozen.Key : ColumnsPinned(mnuColumnsFrozen.Text)
            Case mnuColumnEditDetails.Key : ColumnEditDetails()
            Case mnuColumnsDuplicate.Key : ColumnDuplicateDetails()

            Case mnuColumnsAddNew.Key : ColumnsAddNew()
            Case mnuDockedReset.Key : ResetToolbarandPanels()
            Case mnuRefresh.Key

                ' Refresh remembers the current row index so the same position can be restored
                ' after the reload.
                Dim c1 As Integer = -1
                c1 = usrGridExGeneric.GridEX.Row
                RefreshList()
                ' Comparison operators associate left to right, so this reads as "(c1 = Row) =
                ' False": restore only if the reload moved the row. Example: row 5 is current, the
                ' reload leaves row 0 and 10 rows, so 5 < 10 and row 5 is selected again; with
                ' only 3 rows after the reload nothing is restored.
                If c1 = usrGridExGeneric.GridEX.Row = False AndAlso c1 < usrGridExGeneric.GridEX.RowCount Then
                    Try
                        ' The second check also rules out c1 = -1, meaning no row was current; any
                        ' exception while setting the row is swallowed.
                        If usrGridExGeneric.GridEX.RowCount >= c1 And c1 > -1 And usrGridExGeneric.GridEX.RowCount > 0 Then
                            usrGridExGeneric.GridEX.Row = c1
                        End If
                    Catch ex As Exception
                    End Try
                End If

#End Region

            Case mnuAttachToContact.Key : AttachToContacts()
            Case mnuAttachToCompanies.Key : AttachToCompanies()
            Case mnuAttachToGroups.Key : AttachToGroups()
            Case mnuAttachToParent.Key : AttachToParent()


            Case mnuAttachToParentEntity.Key : AttachToParent()
            Case mnuAttachToParentActivity1.Key : AttachToActivityProject()

            Case mnuAddContactsToCompany.Key : AddContactToCompany()
            Case mnuAddContactsToGroup.Key : AddContactToGroup()

            Case mnuFieldReplace.Key : FieldReplace()
            Case mnuFieldSwap.Key : FieldSwap()
            Case mnuFieldCopy.Key : FieldCopy()
            Case mnuMarkCompleted.Key : MarkCompleted()
            Case mnuMarkManager.Key : MarkRecordManager()

            Case mnuViewDetails.Key
                ' With Ctrl held, Details switches to the combined list-and-details mode unless
                ' already there; a plain click shows details only, passing False as the second
                ' argument where the other branches pass True.
                If Control.ModifierKeys = Keys.Control Then
                    If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Both Then
                    Else
                        SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.Both, True)
                    End If
                Else
                    SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.Details, False)
                End If
            Case mnuViewList.Key
                If Control.ModifierKeys = Keys.Control Then
                    If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Both Then
                    Else
                        SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.Both, True)
                    End If
                Else
                    ' Without Ctrl, the list-only mode is set only when it is not already the
                    ' current mode.
                    If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.List Then
                    Else
                        SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.List, True)
                    End If
                End If

            Case mnuViewBoth.Key
                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Both Then
                Else
                    SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.Both, True)
                End If

            Case mnuNavBack.Key : NavigationMoveBack()
            Case mnuNavFirst.Key : NavigationMoveFirst()
            Case mnuNavLast.Key : NavigationMoveLast()
            Case mnuNavNext.Key : NavigationMoveNext()

            Case mnuRefresh.Key : RefreshList()

                '-- ribbon button
            Case mnu_attach.Key : AttachToParent()

            Case Else

                ' A key not matched above but starting with "Activity:" is handed as a whole
                ' command to ActivityScheduleCustom; every other unmatched key is ignored.
                If e.Command.Key.ToString.StartsWith("Activity:") Then
                    ActivityScheduleCustom(e.Command, Nothing)
                End If

        End Select


        ' Reloading happens after the handler, so the new, edited or duplicated records appear in
        ' the list.
        If doSort = True Then
            RefreshList()
        End If


    End Sub

#End Region

#Region " Naviagation "

    ''' <summary>
    ''' Each navigation method first passes the binding source to SubItemSave, so pending edits of
    ''' the current record are saved before the row changes. Back does nothing on row 0 or when no
    ''' row is current.
    ''' </summary>
    Private Sub NavigationMoveBack()
        Try
            SubItemSave(EntityBindingSource, New EventArgs())
            If usrGridExGeneric.GridEX.Row > 0 Then
                usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.Row - 1
                usrGridExGeneric.GridEX.EnsureVisible()
                SetMenuConditions(False)
            End If
            ' The default cursor is restored whether or not the row actually moved.
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveBack")
        End Try
    End Sub
    Private Sub NavigationMoveFirst()
        Try
            ' MoveFirst saves only when a row is current (Row > -1), and needs a data source but
            ' not any rows before setting row 0.
            If usrGridExGeneric.GridEX.Row > -1 Then SubItemSave(EntityBindingSource, New EventArgs())
            If Not usrGridExGeneric.GridEX.DataSource Is Nothing Then
                usrGridExGeneric.GridEX.Row = 0
                SetMenuConditions(False)
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveFirst")
        End Try
    End Sub
    Private Sub NavigationMoveNext()
        Try
            SubItemSave(EntityBindingSource, New EventArgs())
            ' Row -1 means no current row; Next then selects the first row if there is one.
            ' Example: with 4 rows and row 3 current, 4 > 4 fails, so the last row stays selected.
            If usrGridExGeneric.GridEX.Row < 0 Then
                If usrGridExGeneric.GridEX.RowCount > 0 Then usrGridExGeneric.GridEX.Row = 0
            Else
                If usrGridExGeneric.GridEX.RowCount > usrGridExGeneric.GridEX.Row + 1 Then
                    usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.Row + 1
                    usrGridExGeneric.GridEX.EnsureVisible()
                    SetMenuConditions(False)
                End If
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveNext")
        End Try
    End Sub
    Private Sub NavigationMoveLast()
        Try
            SubItemSave(EntityBindingSource, New EventArgs())
            If Not usrGridExGeneric.GridEX.DataSource Is Nothing Then
                ' The target is the last index, RowCount - 1; with a data source but no rows this
                ' is -1.
                usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.RowCount - 1
                SetMenuConditions(False)
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveLast")
        End Try
    End Sub

#End Region


#Region " Popups "

    ''' <summary>
    ''' The enabled state is worked out again each time the entity menu opens. Edit, Duplicate and
    ''' Delete are enabled only when at least one item is selected and the current row is a data
    ''' record.
    ''' </summary>
    Private Sub mnuEntity_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEntity.Popup


        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then  '<--- None Selected
            mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False

        Else

            ' Group headers, totals and other non-record rows disable the three commands even when
            ' items are selected.
            If usrGridExGeneric.GridEX.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        End If


    End Sub

#End Region


#Region " Import /Export "

    Private Sub ImportFromExcel()

        Try


            ' The user must confirm with Yes, which is also the default button; Chr(13) twice puts
            ' a blank line before the question.
            If MessageBox.Show("This will import " & Strings.ProperCase(EntityName.ToString) & " records from an Excel speadsheet into the current " & EntityTabMode.ToString & "." & Chr(13) & Chr(13) & "Do you want to continue?", "Impact Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                Dim ldgod As New OpenFileDialog()
                ldgod.DefaultExt = "xls"
                ldgod.FileName = ""
                ' The filter offers .xls, .xlsx and .xml, in that order; DefaultExt makes .xls the
                ' assumed extension.
                ldgod.Filter = "Microsoft Excel 2000-2003 (*.xls)|*.xls|Microsoft Excel 2007 (*.xlsx)|*.xlsx|Extensible Markup Language (*.xml)|*.xml"
                ldgod.Title = "Impact Import"
                ldgod.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)

                If ldgod.ShowDialog() = DialogResult.OK Then
                    ' The import form receives the host objects, the entity manager, the current
                    ' tab mode, the chosen file path and both preference objects, and runs
                    ' modally.
                    Dim frm As New Gallanex.Common.ImportEngine.frmImportFromEntity(HostApplication, HostFramework, EntityManager, EntityTabMode, ldgod.FileName, Preferences, PreferencesEntity)
                    frm.ShowDialog()
                    frm.Dispose()
                    ' The list is reloaded once the import form closes, whatever the form's
                    ' outcome.
                    RefreshList()

                End If
                ' The file dialog is disposed whether the user picked a file or cancelled.
                ldgod.Dispose()

            End If

        Catch ex As Exception
            ' Any failure in the import path is only logged.
            LogError.Write(ex, "ImportFromExcel")
        End Try

    End Sub

#End Region


End Class
