' Routes every item click on the view's bar manager to one action of this control. Item names that
' start with "ACTIVITY:" or "TEAM:" go to dedicated handlers, and all other names are matched
' against the control's bar buttons or fixed "EDIT:" keys. Option buttons flip "TRUE"/"FALSE"
' preference strings keyed by view mode and tab mode, while other buttons open designer tabs,
' switch dock panels between auto-hide and pinned, or act on the grid's active cell editor. After
' dispatch the dock panel layout is saved, and the list is reloaded once if the chosen action
' asked for it. Exceptions are logged rather than rethrown.
Imports Gallanex.Common.CustomControls
Imports Gallanex.Common.Controls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WinForms
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Scheduler
Imports Gallanex.UI.Mail

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Single handler for the whole toolbar, so adding a bar item means adding a Case whose match
    ''' is the item's Name. Cases with no body still match, run nothing and fall through to the
    ''' layout save at the end.
    ''' </summary>
    Private Sub BarManager1_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager.ItemClick
        Dim bRefreshNow As Boolean = False
        ' Set only by actions that change which rows or columns appear. It is read after the
        ' Select so RefreshList runs at most once, and only after the panel layout has been saved.
        Dim bRefreshGrid As Boolean = False
        Try
            If Not bRefreshNow Then
                ' The prefix tests run before the Select on an upper-cased copy of the name, so
                ' any casing matches. For example, an item named "Activity:Call" becomes
                ' "ACTIVITY:CALL" and goes to bbScheduleCustomItemPress, never into the Select
                ' below.
                If e.Item.Name.ToUpper.StartsWith("ACTIVITY:") Then
                    bbScheduleCustomItemPress(sender, e)
                ElseIf e.Item.Name.ToUpper.StartsWith("TEAM:") Then
                    bbTeamsCommand_Click(sender, e)
                Else
                    ' Each Case compares the item's Name with the Name of a designer bar item, or
                    ' with a fixed "EDIT:" key for items built with those names.
                    Select Case e.Item.Name
                        Case bbShowTotals.Name 'totals in results
                            ShowTotal()
                        ' The "EDIT:" items pass their Tag as a string to the edit routine. A Tag
                        ' of Nothing makes ToString throw, and the outer Catch logs it, which also
                        ' skips the layout save and refresh.
                        Case "EDIT:REPORT"
                            ReportEdit(e.Item.Tag.ToString)
                        Case bbReportsCreate.Name
                            ReportCreate()
                        Case bbReportsEdit.Name
                            ReportOpenEditor()
                        Case "EDIT:NOTIFICATION"
                            NotificationEdit(e.Item.Tag.ToString, True)
                        Case bbNotificationCreate.Name
                            NotificationCreate()
                        Case bbNotificationEdit.Name
                            NotificationOpenEditor()
                        Case "EDIT:ALERT"
                            AlertEdit(e.Item.Tag.ToString)
                        Case bbAlertSubItems.Name
                        Case bbAlertEdit.Name
                            AlertOpenEditor()
                        Case bbAlertCreate.Name
                            AlertCreate()
                        Case bbDetails.Name
                            GoToDetails()
                        Case bbClearText.Name
                            ' The clipboard and text commands act only while the grid has an open
                            ' cell editor. When no cell is being edited they do nothing.
                            If Not usrGridExGeneric.GridEX.EditTextBox Is Nothing Then
                                usrGridExGeneric.GridEX.EditTextBox.Text = String.Empty
                            End If
                        Case bbCut.Name
                            If Not usrGridExGeneric.GridEX.EditTextBox Is Nothing Then
                                ' Cut copies the selection to the clipboard first and then blanks
                                ' it, so the selected text leaves the editor. Copy only does the
                                ' first step.
                                Clipboard.SetDataObject(usrGridExGeneric.GridEX.EditTextBox.SelectedText)
                                usrGridExGeneric.GridEX.EditTextBox.SelectedText = String.Empty
                            End If
                        Case bbCopy.Name
                            If Not usrGridExGeneric.GridEX.EditTextBox Is Nothing Then
                                Clipboard.SetDataObject(usrGridExGeneric.GridEX.EditTextBox.SelectedText)
                            End If
                        Case bbPaste.Name
                            If Not usrGridExGeneric.GridEX.EditTextBox Is Nothing Then
                                usrGridExGeneric.GridEX.EditTextBox.Paste()
                            End If
                        Case bbSelectAllText.Name
                            If Not usrGridExGeneric.GridEX.EditTextBox Is Nothing Then
                                usrGridExGeneric.GridEX.EditTextBox.SelectAll()
                            End If
                        Case bbGroupby.Name
                            ColumnAddGroupBY()
                        Case bbGroupByOpen.Name
                            OpenGroupBy()
                        Case bbOppPostToQuickBooks.Name
                            OpenDialogPostQuickBooksOpportunity()
                        Case bbOppConvertToProject.Name
                            OpenDialogConvertOpportunity()
                        Case bbUsers.Name
                            UsersSelect()
                        Case bbShowDetailsPanel.Name
                            ' The details button switches only between DrillDown and GridOnly. In
                            ' any other splitter mode it changes nothing.
                            If SplitContainerGetViewMode() = SplitterMode.DrillDown Then
                                SplitContainerSetViewMode(SplitterMode.GridOnly, True)
                            ElseIf SplitContainerGetViewMode() = SplitterMode.GridOnly Then
                                SplitContainerSetViewMode(SplitterMode.DrillDown, True)
                            End If
                        Case bbNavFirst.Name
                            NavigationMoveFirst()
                        Case bbNavBack.Name
                            NavigationMoveBack()
                        Case bbNavPosition.Name
                        Case bbNavNext.Name
                            NavigationMoveNext()
                        Case bbNavLast.Name
                            NavigationMoveLast()
                        Case bbNew.Name
                            SubItemNew()
                            ' After New or Edit the grid is reloaded unless the edit mode
                            ' preference is exactly "MULTIPLE". Any other value, including an
                            ' unset one, causes a reload.
                            If Preferences.GetValue("SubEntity.DetailsView.EditMode") <> "MULTIPLE" Then
                                bRefreshGrid = True
                            End If
                        Case bbEdit.Name
                            SubItemEdit()
                            If Preferences.GetValue("SubEntity.DetailsView.EditMode") <> "MULTIPLE" Then
                                bRefreshGrid = True
                            End If
                        Case bbSave.Name
                            SubItemSave()
                        Case bbDocuments.Name
                            OpenDialogPrint(0)
                        Case bbRunMath.Name
                            RunMath()
                        Case bbExportExcel.Name
                            Export2Excel()
                        Case bbImportExcel.Name
                            ImportFromExcel()
                        Case bbPrint.Name
                            Print()
                        Case bbLayouts.Name
                        Case bbOptionsShowCompleted.Name
                            ' The key is built as view mode, tab mode and ".Show.Completed", e.g.
                            ' "CustomView.<tab>.Show.Completed". A stored "TRUE" becomes "FALSE",
                            ' and any other value, including unset, becomes "TRUE". The same flip
                            ' rule holds for the private, sticky filter and preview panel options.
                            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed", "FALSE")
                            Else
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed", "TRUE")
                            End If
                            bRefreshGrid = True
                        Case bbOptionsStickyFilters.Name
                            ' The sticky filter flag is kept in PreferencesEntity, not
                            ' Preferences, so it is stored apart from the show options above.
                            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Filters.Sticky") = "TRUE" Then
                                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Filters.Sticky", "FALSE")
                            Else
                                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Filters.Sticky", "TRUE")
                            End If
                            bRefreshGrid = True
                        Case bbOptionsShowPrivate.Name
                            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private", "FALSE")
                            Else
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private", "TRUE")
                            End If
                            bRefreshGrid = True
                        Case bbShowPreviewPanel.Name
                            ' This key also includes EntityDisplayName, so each entity keeps its
                            ' own preview panel setting. Preferences are saved, then reloaded,
                            ' then the grid is refreshed, so the flipped value takes effect on
                            ' this click.
                            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab") = "TRUE" Then
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab", "FALSE")
                            Else
                                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab", "TRUE")
                            End If
                            SavePreferences()
                            LoadPreferences()
                            bRefreshGrid = True
                        Case bbOptionsColumns.Name, bbFields.Name
                            OpenDesigner("TabColumns")
                        Case bbOptionsColor.Name
                            ' In CustomView the colour button opens the columns tab instead of the
                            ' colour rules tab.
                            If EntityViewMode = EntityViewMode.CustomView Then
                                OpenDesigner("TabColumns")
                            Else
                                OpenDesigner("TabColorRules")
                            End If
                        Case bbDesignerColumns.Name
                            OpenDesigner("TabColumns")
                        Case bbOptionsEditStyle.Name
                            OpenDesigner("TabStyle")
                        Case bbOptionsDataEntry.Name
                            OpenDesigner("TabDataEntry")
                        Case bbPanels.Name
                        Case bbPanelDateRange.Name
                            ' Each panel button flips its own dock panel's AutoHide. The hide all
                            ' and show all buttons set every filter panel together through
                            ' AutoHideFilterPanels.
                            uiPanelDates.AutoHide = Not uiPanelDates.AutoHide
                        Case bbPanelUsers.Name
                            uiPanelUsers.AutoHide = Not uiPanelUsers.AutoHide
                        Case bbPanelPickList1.Name
                            uiPanelCustom1.AutoHide = Not uiPanelCustom1.AutoHide
                        Case bbPanelPickList2.Name
                            uiPanelCustom2.AutoHide = Not uiPanelCustom2.AutoHide
                        Case bbPanelLookups.Name
                            uiPanelQuery.AutoHide = Not uiPanelQuery.AutoHide
                        Case bbPanelColorRules.Name
                            uiPanelColorRules.AutoHide = Not uiPanelColorRules.AutoHide
                        Case bbPanelHideAll.Name
                            AutoHideFilterPanels(True)
                        Case bbPanelShowAll.Name
                            AutoHideFilterPanels(False)
                        Case bbDelete.Name
                            SubItemDelete()
                            ' The grid is put back to single selection after a delete, whatever
                            ' SubItemDelete did to the rows.
                            usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
                        Case bbDuplicate.Name
                            ' A plain duplicate reloads the grid. Duplicate with options does not
                            ' set the flag.
                            SubItemDuplicate(False)
                            bRefreshGrid = True
                        Case bbDuplicateWithOptions.Name
                            SubItemDuplicate(True)
                        Case bbGoToContactSingle.Name
                            ' The second flag is True only for the "not attached" lookups. The
                            ' single contact button and the contacts button make the same call.
                            LookupContacts(True, False, True)
                        Case bbLookup.Name
                        Case bbGoToContacts.Name
                            LookupContacts(True, False, True)
                        Case bbGoToCompanies.Name
                            LookupCompanies(True, False, True)
                        Case bbGoToGroups.Name
                            LookupGroups(True, False, True)
                        Case bbGoToOpportunities.Name
                            LookupOpportunities(True, False, True)
                        Case bbGoToNotAttached.Name
                        Case bbGoToContactNotAttached.Name
                            LookupContacts(True, True, True)
                        Case bbGoToCompanyNotAttached.Name
                            LookupCompanies(True, True, True)
                        Case bbGoToGroupNotAttached.Name
                            LookupGroups(True, True, True)
                        Case bbGoToOpportunityNotAttached.Name
                            LookupOpportunities(True, True, True)
                        Case bbEmailSelected.Name
                            ' These buttons reuse click handlers of other buttons and pass Nothing
                            ' for both sender and event args.
                            uibtnEmailSelected_Click(Nothing, Nothing)
                        Case bbOmitSelected.Name
                            uiBtnOmitSelected_Click(Nothing, Nothing)
                        Case bbLookupSelected.Name
                            uibtnLookupSelected_Click(Nothing, Nothing)
                        Case bbCustomizeColumns.Name
                            OpenDesigner("TabColumns")
                        Case bbLookupAll.Name
                            LookupAll()
                        Case bbLookupNew.Name
                            OpenActLookup()
                        Case bbSort.Name
                            OpenSort()
                        Case bbBestFit.Name
                            ColumnsBestFitAll()
                        Case bbAllowScrolling.Name
                            ColumnsAutoFit()
                        Case bbExpandAll.Name, bbExpand.Name
                            ExpandRows()
                        Case bbCollapseAll.Name, bbCollaspe.Name
                            CollpaseRows()
                        Case bbOpenParent.Name
                            OpenParent()
                        Case bbAttach.Name
                            AttachToParent()
                        Case bbAttachToParent.Name
                            ' When the host table is activities, attach to parent takes the
                            ' activity project path. Otherwise it behaves like the attach button.
                            If Me.HostTableName = ACTTableName.acCUActivity Then
                                AttachToActivityProject()
                            Else
                                AttachToParent()
                            End If
                        Case bbunAttachToParent.Name
                            AttachToProjectUnattach()
                        Case bbAttachToContact.Name
                            AttachToContacts()
                        Case bbAttachToGroups.Name
                            AttachToGroups()
                        Case bbAttachToCompanies.Name
                            AttachToCompanies()
                        Case bbAttachToOpportunities.Name
                            AttachToOpportunities()
                        Case bbAttachContactToGroup.Name
                            AddContactToGroup()
                        Case bbAttachContactToCompany.Name
                            AddContactToCompany()
                        Case bbAttachContactToOpportunity.Name
                            AddContactToOpportunity()
                        Case bbAttachCompanyToOpportunity.Name
                            AddCompanyToOpportunity()
                        Case bbMarkSelected.Name
                        Case bbCompleted.Name
                            MarkCompleted()
                        Case bbAssignRecordManager.Name
                            MarkRecordManager()
                        Case bbFieldReplace.Name
                            FieldReplace()
                        Case bbFieldSwap.Name
                            FieldSwap()
                        Case bbFieldCopy.Name
                            FieldCopy()
                        Case bbResetPanels.Name
                            ResetToolbarandPanels()
                        Case bbViewToolbar.Name
                            Try
                                ' The inner Try logs a failure here under its own tag and swallows
                                ' it, so the layout save and refresh below still run. The
                                ' "Toolbar.Visible" flip follows the same rule as the options
                                ' above: "TRUE" becomes "FALSE", anything else becomes "TRUE".
                                If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                                    PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
                                Else
                                    PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
                                End If
                                LoadPreferences()
                            Catch ex As Exception
                                LogError.Write(ex, "New:SetToolbar")
                            End Try
                        Case bbRefresh.Name
                            RefreshList()
                        Case bbSchedule.Name
                        Case bbScheduleCall.Name
                            ScheduleActivityCall()
                        Case bbScheduleMeeting.Name
                            ScheduleActivityMeeting()
                        Case bbScheduleToDo.Name
                            ScheduleActivityToDo()
                        Case bbScheduleOther.Name
                            ' The "other" schedule button runs the same routine as the call
                            ' button.
                            ScheduleActivityCall()
                        Case bbScheduleSeries.Name
                            ' A series starting today is scheduled only when a host application is
                            ' present. RefreshList is called directly either way, not through the
                            ' flag.
                            If HostApplication IsNot Nothing Then
                                HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
                            End If
                            RefreshList()
                        Case bbScheduleSmartTasks.Name
                            MessageBox.Show("Not implements in v6 at this time.")
                        Case bbClear.Name
                            ActivityClear()
                        Case bbReassign.Name
                            SubItemReassign()
                        Case bbReschedule.Name
                            SubItemReschedule()
                        Case bbChangeValues.Name
                            SubItemChangeValues()
                        Case bbScanforDuplicate.Name
                            ScanforDuplicate()
                        Case bbMapIt.Name
                            OpenMapit()
                        Case bbConvert.Name
                        Case bbColumnEdit.Name
                            ColumnEditDetails()
                            bRefreshGrid = True
                        Case bbColumnAdd.Name
                            ColumnsAddNew()
                            bRefreshGrid = True
                        Case bbColumnDuplicate.Name
                            ColumnDuplicateDetails()
                            bRefreshGrid = True
                        Case bbColumnFreeze.Name
                            ' The freeze button passes its own caption to ColumnsPinned.
                            ColumnsPinned(bbColumnFreeze.Caption)
                        Case bbSelectAll.Name
                            ' The select and team commands forward the original sender and event
                            ' args unchanged.
                            bbSelectAll_Click(sender, e)
                        Case bbSelectNone.Name
                            bbSelectNone_Click(sender, e)
                        Case bbSelectTeam.Name
                            bbTeamsCommand_Click(sender, e)
                        Case bbSelectTeamsSub.Name
                            bbTeamsCommand_Click(sender, e)
                        Case bbRefreshPanels.Name
                            bbSelectorRefresh_Click(sender, e)
                        Case bbHeaderPivot.Name
                            TogglePivot()
                        Case bbHeaderChart.Name
                            ToggleChart()
                        Case bbHeaderFilter.Name
                            ' For contact, company, group and opportunity hosts, the filter header
                            ' hides the Janus filter editor and its panel and opens the lookup
                            ' instead. All other tables toggle the filter panel.
                            Select Case HostTableName
                                Case ACTTableName.acCUContact, ACTTableName.acCUCompany, ACTTableName.acCUGroup, ACTTableName.acCUOpportunity
                                    FilterEditorJanus.Visible = False
                                    uiPanelFilter.Visible = False
                                    OpenActLookup()
                                Case Else
                                    TogglePanelFilter()
                            End Select
                        Case bbShowPanelFilter.Name
                            ToggleFilterPanels()
                        Case bbHeaderFilterRow.Name, bbFilterRow.Name
                            ToggleRowFilter()
                        Case bbHeaderTagMode.Name
                            TogglePanelTagMode()
                        Case bbHeaderFind.Name
                            TogglePanelFind()
                        Case bbHeaderAZPanel.Name
                            TogglePanelAZ()
                        Case bbHeaderGroupby.Name
                            TogglePanelGroupBy()
                        Case bbGrouping.Name
                            OpenGroupBy()
                        Case bbHeaderEditMode.Name
                            ToggleEditMode()
                        Case bbOptionsRight.Name
                        Case bbAllowResize.Name
                            ' The test here is inverted compared with the options above. "FALSE"
                            ' becomes "TRUE", and any other value, including unset, becomes
                            ' "FALSE", so the first press on an unset key stores "FALSE". Only the
                            ' options UI is refreshed, not the grid.
                            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".GridExFont.AllowResizing") = "FALSE" Then
                                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".GridExFont.AllowResizing", "TRUE")
                            Else
                                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".GridExFont.AllowResizing", "FALSE")
                            End If
                            RefreshOptionsUI()
                        Case Else

                    End Select
                End If
                ' Runs after every press that did not throw, including prefix-routed and unmatched
                ' items. The layout is written to a file named from EntityName, view mode and tab
                ' mode, and this happens before any refresh.
                PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                ' One reload covers every case that set the flag.
                If bRefreshGrid Then RefreshList()
            End If
        Catch ex As Exception
            ' Logged under the method name and not rethrown, so a failing action never breaks the
            ' toolbar. The save and refresh above are skipped in that case.
            LogError.Write(ex, "BarManager1_ItemPress")
        End Try
    End Sub
End Class
