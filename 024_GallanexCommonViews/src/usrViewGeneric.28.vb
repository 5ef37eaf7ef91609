' Handles every command click raised by UiCommandManager1 for the generic list view, mapping the
' clicked command's key to an action on this control. Listeners of EventCommandClick see the key
' first and can set Cancel, in which case no built-in action runs. View toggles flip a
' "TRUE"/"FALSE" string in PreferencesEntity, apply it to the grid or panels, then call
' RefreshOptionsUI and RefreshList in that order. Most other keys hand off to helper methods on
' the same class. Commands that add, edit or duplicate records set RefreshAfter so the list is
' reloaded once, after the Select Case finishes.
Imports System.Data.SqlClient

Imports System.Windows
Imports System.Windows.Forms

Imports WindowsControlLibrary1

Imports Gallanex.forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.modFunctions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.Common

Imports DevExpress.XtraPivotGrid

Imports DevExpress.PivotGrid.OLAP
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraCharts
Imports Act.Shared.Collections
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports Gallanex.Common.Data


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'Process Command
    Public Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Object) Handles UiCommandManager1.CommandClick

        ' Cancel starts False and is handed to EventCommandClick listeners; the built-in handling
        ' runs only if it is still not True afterwards.
        Dim Cancel As Boolean = False
        ' Set by the new, edit and duplicate cases so that RefreshList runs a single time after
        ' the Select Case, rather than inside each case.
        Dim RefreshAfter As Boolean = False

        ' e is typed Object, so e.command and e.Command.Key are resolved at run time by late
        ' binding; an argument without a Command member throws here, before any action runs.
        RaiseEvent EventCommandClick(sender, e.command.key, Me, Cancel)
        If Cancel <> True Then
            ' Select Case runs only the first Case whose key matches, so when a key appears in
            ' more than one Case, the earlier one decides the action.
            Select Case e.Command.Key
                Case mnuHeader.Key
                    ' Preferences are stored as strings, and any value that does not compare equal
                    ' to "TRUE", including an empty or missing one, counts as off, so the click
                    ' turns the option on.
                    If PreferencesEntity.GetValue("Show Grouping") = "TRUE" Then
                        PreferencesEntity.SetValue("Show Grouping", "FALSE")
                        Me.usrGridExGeneric.GridEX.GroupByBoxVisible = False
                    Else
                        PreferencesEntity.SetValue("Show Grouping", "TRUE")
                        Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True
                    End If
                    ' The same two calls close each toggle case: the options UI is refreshed from
                    ' the value just stored, then the list is reloaded.
                    Call RefreshOptionsUI()
                    Me.RefreshList()

                Case mnuShowChart.Key
                    ' Same toggle pattern as grouping; ChartVisible applies the new state to the
                    ' chart straight away, before the reload.
                    If PreferencesEntity.GetValue("Show Chart") = "TRUE" Then
                        PreferencesEntity.SetValue("Show Chart", "FALSE")
                        Call ChartVisible(False)
                    Else
                        PreferencesEntity.SetValue("Show Chart", "TRUE")
                        Call ChartVisible(True)
                    End If
                    Call RefreshOptionsUI()
                    Me.RefreshList()

                Case mnuShowQuery.Key
                    ' The argument passed to UpdateQueryPanelUI is the opposite of the value just
                    ' stored: True when the preference becomes "FALSE", False when it becomes
                    ' "TRUE".
                    If PreferencesEntity.GetValue("Show Query") = "TRUE" Then
                        PreferencesEntity.SetValue("Show Query", "FALSE")
                        Call UpdateQueryPanelUI(True)
                    Else
                        PreferencesEntity.SetValue("Show Query", "TRUE")
                        Call UpdateQueryPanelUI(False)
                    End If
                    Call RefreshOptionsUI()
                    Me.RefreshList()

                Case mnuShowTotalRow.Key
                    ' The grid's TotalRow takes an InheritableBoolean, so the string preference is
                    ' translated into InheritableBoolean.True or False rather than assigned
                    ' directly.
                    If PreferencesEntity.GetValue("Show Total Row") = "TRUE" Then
                        PreferencesEntity.SetValue("Show Total Row", "FALSE")
                        Me.usrGridExGeneric.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                    Else
                        PreferencesEntity.SetValue("Show Total Row", "TRUE")
                        Me.usrGridExGeneric.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True

                    End If
                    Call RefreshOptionsUI()
                    Me.RefreshList()

                ' The scheduling cases do not set RefreshAfter, so this handler does not reload
                ' the list after them.
                Case mnuActivityScheduleCall.Key
                    Call ScheduleActivityCall()

                Case mnuActivityScheduleMeeting.Key
                    Call ScheduleActivityMeeting()

                Case mnuActivityScheduleTodo.Key
                    Call ScheduleActivityToDo()

                Case mnuActivityScheduleOther.Key
                    Call ScheduleActivityCall()

                Case mnuMathFunctions.Key
                    Call OpenMathFunctions()

                ' Row moves act on the current grid row and do not trigger a reload here.
                Case mnuMoveDown.Key
                    Call GridExRowMoveDown()

                Case mnuMoveUp.Key
                    Call GridExRowMoveUp()

                Case mnuHelpInteractive.Key
                    Call OpenHelp()

                Case mnuHelpPDF.Key
                    Call OpenHelpPDF()

                Case mnuHelp.Key
                    Call OpenHelpPDF()

                Case mnuHelpForum.Key
                    Process.Start("http://www.addonvendor.example/ACTAddonForum/")

                ' The top-level entity command behaves like New: it creates an item and requests a
                ' reload.
                Case mnuEntity.Key
                    Call SubItemNew()
                    RefreshAfter = True

                Case mnuEntityNew.Key
                    Call SubItemNew()
                    ' A new item reloads the list afterwards through RefreshAfter.
                    RefreshAfter = True

                Case mnuEntityEdit.Key
                    Call SubItemEdit()
                    RefreshAfter = True

                Case mnuEntityDelete.Key
                    Call SubItemDelete()
                    ' Delete does not set RefreshAfter; after it runs, the grid is put back into
                    ' single-row selection.
                    Me.usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection

                Case mnuEntityDuplicate.Key
                    Call SubItemDuplicate(False)
                    RefreshAfter = True

                Case mnuEntityDuplicatewithPattern.Key
                    Call SubItemDuplicate(True)
                    RefreshAfter = True

                Case mnuResetPanels.Key
                    Try
                        ' The factory layout file is looked up by EntityName. If it does not
                        ' exist, nothing happens and no message is shown, and any error while
                        ' loading is swallowed without logging.
                        If System.IO.File.Exists(Preferences.PanelLayoutsFactoryFileName(Me.EntityName)) = True Then
                            Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFactoryFileName(Me.EntityName), Me.UiPanelManager1)
                            MessageBox.Show("The panels at the bottom of the list have been reset to the default positions.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Catch ex As Exception
                    End Try

                Case mnuViewToolbar.Key
                    Try
                        ' The toolbar preference is flipped first, then LoadPreferences re-applies
                        ' the stored preferences so the toolbar follows the new value; failures
                        ' are logged under "New:SetToolbar".
                        If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                            PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
                        Else
                            PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
                        End If
                        Call LoadPreferences()
                    Catch ex As Exception
                        LogError.Write(ex, "New:SetToolbar")
                    End Try

                Case mnuColorRules.Key
                    Call OpenColorRules(-1, -1)

                Case mnuFind.Key

                Case mnuSort.Key
                    Call OpenSort()

                Case mnuGroupBy.Key
                    Call OpenGroupBy()

                Case mnuExpand.Key
                    Call ExpandRows()

                Case mnuCollapse.Key
                    Call CollpaseRows()

                Case mnuDocument.Key
                    Call OpenDialogPrint(0)

                Case mnuLayoutGridexDesigner.Key
                    Call OpenColumnLayouts(False)

                Case mnuReport.Key
                    Call PrintReport()

                Case mnuReports.Key
                    Me.PrintReports()

                Case mnuFilterRow.Key
                    Call FilterRow()

                Case mnuOpenParent.Key
                    Call OpenParent()

                ' Several navigation, lookup and attach commands have two menu entries with
                ' different keys that share one Case and therefore one action.
                Case mnuGoToContact.Key, mnuGotoContact1.Key
                    Call GoToContact()

                Case mnuGoToCompanies.Key, mnuGoToCompanies1.Key
                    Call GoToCompany()

                Case mnuGotoGroups.Key, mnuGotoGroups1.Key
                    Call GoToGroup()

                Case mnuGotoOpportunities.Key, mnuGotoOpportunities1.Key
                    Call GoToOpportunity()

                Case mnuCreateLookupContacts.Key, mnuCreateLookupContacts1.Key
                    Call CreateLookupContacts()

                Case mnuCreateLookupCompanies.Key, mnuCreateLookupCompanies1.Key
                    Call CreateLookupCompanies()

                Case mnuCreateLookupGroups.Key, mnuCreateLookupGroups1.Key
                    Call CreateLookupGroups()

                Case mnuCreateLooupReversedContact.Key
                    Call CreateLookupContactsReversed()

                Case mnuCreateLooupReversedCompanies.Key
                    Call CreateLookupCompaniesReversed()

                Case mnuCreateLooupReversedGroups.Key
                    Call CreateLookupGROUPSReversed()

                Case mnuEditMode.Key
                    Call ToggleEditMode()

                Case mnuTagMode.Key
                    ' Tag mode flips based on the panel's current Visible state rather than the
                    ' stored preference, and UpdatePanelTagMode then applies the value just
                    ' written.
                    If PanelTagMode.Visible = True Then
                        PreferencesEntity.SetValue("PanelTagMode", "FALSE")
                    Else
                        PreferencesEntity.SetValue("PanelTagMode", "TRUE")
                    End If
                    Call UpdatePanelTagMode()

                Case mnuViewCardStyle.Key
                    Call Me.ToggleCardStyleMode()

                Case mnuColumns.Key, mnuColumnsCustomize.Key
                    Call OpenCustomizeColumns()

                Case mnuColumnsCustomize.Key
                    Call OpenColumnLayouts(False)

                Case mnuColumnSetManager.Key
                    Call OpenColumnLayouts(False)

                Case mnuColumnSetNew.Key
                    ' OpenColumnLayouts receives True only for the new column set command; the
                    ' designer and manager commands pass False.
                    Call OpenColumnLayouts(True)

                Case mnuColumnSetSave.Key
                    Call SavePreferencesEntityMessage(True)

                Case mnuLayoutDetailsDesigner.Key
                    Call OpenDesignerLayouts(False)

                Case mnuLayoutDetailsDesign.Key
                    Call OpenDesignerGeneric()

                Case mnuLayoutDetailsNew.Key
                    ' OpenDesignerLayouts follows the same rule: True only for the new layout
                    ' command, False for designer and manager.
                    Call OpenDesignerLayouts(True)

                Case mnuLayoutDetailsManager.Key
                    Call OpenDesignerLayouts(False)

                Case mnuQuery.Key, mnuQueryNew.Key
                    Call QueryPanel()

                Case mnuQueryManage.Key
                    Call QueryManage()

                Case mnuQuerySave.Key
                    Call QuerySave()

                Case mnuQueryClear.Key
                    Call QueryClear()

                Case mnuQueryFilterRow.Key
                    Call FilterRow()

                Case mnuPrint.Key, mnuPrintList.Key
                    Call Print()

                Case mnuExportTo.Key
                    Call GridExExportClick()

                Case mnuExport2Excel.Key
                    Call Export2Excel()

                Case mnuExport2Other.Key
                    Call GridExExportClick()

                Case mnuSortDescending.Key
                    Call SortDescending()

                Case mnuSortAscending.Key
                    Call SortAscending()

                Case mnuColumnsBestFit.Key
                    Call ColumnsBestFit()

                Case mnuColumnsBestFitAll.Key
                    Call ColumnsBestFitAll()

                Case mnuColumnsAutoFit.Key
                    Call ColumnsAutoFit()

                Case mnuColumnsAddNew.Key
                    Call ColumnsAddNew()

                Case mnuColumnsFrozen.Key
                    Call ColumnsPinned(mnuColumnsFrozen.Text)

                Case mnuColumnEditDetails.Key
                    Call ColumnEditDetails()

                Case mnuColumnsDuplicate.Key
                    Call ColumnDuplicateDetails()

                Case mnuColumnsAddNew.Key
                    Call ColumnsAddNew()
                Case mnuDockedReset.Key
                    Call ResetToolbarandPanels()

                Case mnuRefresh.Key
                    ' The current row index is captured before RefreshList because the reload can
                    ' leave the grid on a different row.
                    Dim selectedRow As Integer = -1
                    selectedRow = Me.usrGridExGeneric.GridEX.Row()
                    Me.RefreshList()
                    'user wanted to stay on the current row...
                    If selectedRow <> Me.usrGridExGeneric.GridEX.Row() Then
                        'reselect row after refresh if in range
                        If selectedRow < Me.usrGridExGeneric.GridEX.RowCount() Then
                            ' Setting Row can still throw; any exception is ignored so that a
                            ' failed reselection does not stop the refresh.
                            Try
                                ' The saved index must be non-negative and the grid must have
                                ' rows. For example, with saved row 7 and 10 rows after reload,
                                ' the grid goes back to row 7; with only 5 rows the outer check
                                ' fails and the grid stays where the reload left it. A saved -1 is
                                ' never restored.
                                If Me.usrGridExGeneric.GridEX.RowCount() >= selectedRow And selectedRow > -1 And Me.usrGridExGeneric.GridEX.RowCount() > 0 Then
                                    Me.usrGridExGeneric.GridEX.Row = selectedRow
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                Case mnuHelp.Key, mnuAbout.Key
                    Call OpenHelp()
                Case mnuSettings.Key
                    Call OpenAbout("")
                Case mnuOptions_General.Key, mnuAppearance.Key, mnuOptions.Key
                    Try
                        ' verion5_PivotgridSupport selects the newer appearance dialog, which also
                        ' carries the Show Grid and Show Pivot options; the older dialog has only
                        ' the remaining ones.
                        If verion5_PivotgridSupport Then
                            Dim x As New Gallanex.Common.GridEx.frmAppearancev5
                            x.Grid = Me.usrGridExGeneric.GridEX
                            ' The dialog is seeded from the stored preferences so that it opens
                            ' showing the current settings.
                            x.ClearListBeforeRefresh = PreferencesEntity.GetValue("ClearListBeforeRefresh")
                            x.AutoRefresh = PreferencesEntity.GetValue("AutoRefresh")
                            x.AutoRefreshMinutes = PreferencesEntity.GetValue("AutoRefreshMinutes")
                            x.EditHyperLinksON = PreferencesEntity.GetValue("EditHyperLinksON")

                            x.ShowGridEx = PreferencesEntity.GetValue("Show Grid")
                            x.ShowChart = PreferencesEntity.GetValue("Show Chart")
                            x.ShowPivot = PreferencesEntity.GetValue("Show Pivot")
                            x.ShowGroupByheader = PreferencesEntity.GetValue("Show Grouping")
                            x.ShowTotalRow = PreferencesEntity.GetValue("Show Total Row")

                            ' The dialog is shown modally with HostApplication as owner, so
                            ' execution resumes here only after it closes.
                            x.ShowDialog(Me.HostApplication)

                            ' Every value is written back whatever way the dialog was closed,
                            ' because no DialogResult is checked; FilterModeStyle is saved even
                            ' though it was not seeded from the preferences.
                            PreferencesEntity.SetValue("ClearListBeforeRefresh", x.ClearListBeforeRefresh)
                            PreferencesEntity.SetValue("AutoRefresh", x.AutoRefresh)
                            PreferencesEntity.SetValue("AutoRefreshMinutes", x.AutoRefreshMinutes)
                            PreferencesEntity.SetValue("FilterModeStyle", x.FilterModeStyle)
                            PreferencesEntity.SetValue("EditHyperLinksON", x.EditHyperLinksON)

                            PreferencesEntity.SetValue("Show Grid", x.ShowGridEx)
                            PreferencesEntity.SetValue("Show Chart", x.ShowChart)
                            PreferencesEntity.SetValue("Show Pivot", x.ShowPivot)
                            PreferencesEntity.SetValue("Show Grouping", x.ShowGroupByheader)
                            PreferencesEntity.SetValue("Show Total Row", x.ShowTotalRow)
                        Else

                            ' The older dialog follows the same seed, show and write-back
                            ' sequence, without the grid and pivot visibility options.
                            Dim x As New Gallanex.Common.GridEx.frmAppearance
                            x.Grid = Me.usrGridExGeneric.GridEX
                            x.ClearListBeforeRefresh = PreferencesEntity.GetValue("ClearListBeforeRefresh")
                            x.AutoRefresh = PreferencesEntity.GetValue("AutoRefresh")
                            x.AutoRefreshMinutes = PreferencesEntity.GetValue("AutoRefreshMinutes")
                            x.EditHyperLinksON = PreferencesEntity.GetValue("EditHyperLinksON")

                            x.ShowChart = PreferencesEntity.GetValue("Show Chart")
                            x.ShowGroupByheader = PreferencesEntity.GetValue("Show Grouping")
                            x.ShowTotalRow = PreferencesEntity.GetValue("Show Total Row")

                            x.ShowDialog(Me.HostApplication)

                            PreferencesEntity.SetValue("ClearListBeforeRefresh", x.ClearListBeforeRefresh)
                            PreferencesEntity.SetValue("AutoRefresh", x.AutoRefresh)
                            PreferencesEntity.SetValue("AutoRefreshMinutes", x.AutoRefreshMinutes)
                            PreferencesEntity.SetValue("FilterModeStyle", x.FilterModeStyle)
                            PreferencesEntity.SetValue("EditHyperLinksON", x.EditHyperLinksON)

                            PreferencesEntity.SetValue("Show Chart", x.ShowChart)
                            PreferencesEntity.SetValue("Show Grouping", x.ShowGroupByheader)
                            PreferencesEntity.SetValue("Show Total Row", x.ShowTotalRow)
                        End If

                        ' Only the options UI is refreshed here; unlike the single toggles, this
                        ' case does not call RefreshList. Errors are logged under
                        ' "EntityGridExControl:mnuAppearance".
                        Call RefreshOptionsUI()
                    Catch ex As Exception
                        LogError.Write(ex, "EntityGridExControl:mnuAppearance")
                    End Try

                Case mnuAttachToContact.Key
                    Call AttachToContacts()

                Case mnuAttachToCompanies.Key
                    Call AttachToCompanies()

                Case mnuAttachToGroups.Key
                    Call AttachToGroups()

                Case mnuAttachToParent.Key, mnuAttachToParentEntity.Key
                    Call AttachToParent()

                Case mnuAddContactsToCompany.Key
                    Call AddContactToCompany()

                Case mnuAddContactsToGroup.Key
                    Call AddContactToGroup()

                Case mnuFieldReplace.Key
                    Call FieldReplace()

                Case mnuFieldSwap.Key
                    Call FieldSwap()

                Case mnuFieldCopy.Key
                    Call FieldCopy()

                Case mnuMarkCompleted.Key
                    Call MarkCompleted()

                Case mnuViewDetails.Key
                    ' Holding Ctrl while clicking switches to details-only, and only when that
                    ' mode is not already active; a plain click sets GridOnly with the second
                    ' argument False.
                    If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                        If SplitContainerGetViewMode() <> SplitterMode.DetailsOnly Then
                            Call Me.SplitContainerSetViewMode(SplitterMode.DetailsOnly, True)
                        End If
                    Else
                        Call SplitContainerSetViewMode(SplitterMode.GridOnly, False)
                    End If

                Case mnuViewList.Key
                    ' The same Ctrl rule applies as for the details command; a plain click
                    ' switches to the horizontal split unless that split is already active.
                    If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                        If SplitContainerGetViewMode() <> SplitterMode.DetailsOnly Then
                            Call Me.SplitContainerSetViewMode(SplitterMode.DetailsOnly, True)
                        End If
                    Else
                        If SplitContainerGetViewMode() <> SplitterMode.Horizontal Then
                            Call SplitContainerSetViewMode(SplitterMode.Horizontal, True)
                        End If
                    End If

                Case mnuViewBoth.Key
                    ' The split-screen mode is set only when it is not already active, so repeated
                    ' clicks leave the layout unchanged.
                    If SplitContainerGetViewMode() <> SplitterMode.SplitScreen Then
                        Call Me.SplitContainerSetViewMode(SplitterMode.SplitScreen, True)
                    End If

                Case mnuNavBack.Key
                    ' Navigation commands move through the list without requesting a reload.
                    Call NavigationMoveBack()

                Case mnuNavFirst.Key
                    Call NavigationMoveFirst()

                Case mnuNavLast.Key
                    Call NavigationMoveLast()

                Case mnuNavNext.Key
                    Call NavigationMoveNext()

                Case mnuRefresh.Key
                    Call RefreshList()

                Case Else

                    ' Keys not matched above that begin with "Activity:" pass the whole command
                    ' object to ActivityScheduleCustom; any other unmatched key does nothing.
                    If e.Command.Key.ToString.StartsWith("Activity:") Then
                        Call ActivityScheduleCustom(e.Command, Nothing)
                    End If

            End Select
            ' The reload runs once per click after any case that set RefreshAfter, and is skipped
            ' entirely when a listener cancelled the command.
            If RefreshAfter Then RefreshList()
        End If

    End Sub

End Class
