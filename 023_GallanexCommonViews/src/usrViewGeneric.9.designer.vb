Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Janus.Windows.GridEX
Imports Gallanex.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Helpers
Imports DevExpress.LookAndFeel
Imports Act.UI


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    Private Sub InitializeComponentPart4()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(usrViewGeneric))
        Dim superToolTip13 As SuperToolTip = New SuperToolTip()
        Dim toolTipItem1 As ToolTipItem = New ToolTipItem()
        Dim superToolTip12 As SuperToolTip = New SuperToolTip()
        Dim toolTipTitleItem1 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim toolTipItem12 As ToolTipItem = New ToolTipItem()
        Dim superToolTip19 As SuperToolTip = New SuperToolTip()
        Dim toolTipTitleItem7 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim toolTipItem9 As ToolTipItem = New ToolTipItem()
        Dim superToolTip21 As SuperToolTip = New SuperToolTip()
        Dim toolTipTitleItem21 As ToolTipTitleItem = New ToolTipTitleItem()
        Dim toolTipItem21 As ToolTipItem = New ToolTipItem()
        bbFields.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        bbFields.Size = New System.Drawing.Size(65, 32)
        toolTipItem1.Text = "Add or remove fields in the list view."
        superToolTip13.Items.Add(toolTipItem1)
        bbFields.SuperTip = superToolTip13
        bbOptionsColor.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        bbOptionsColor.Caption = "Color"
        bbOptionsColor.Id = 103
        bbOptionsColor.ImageOptions.ImageIndex = 61
        bbOptionsColor.Name = "bbOptionsColor"
        bbOptionsColor.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        bbOptionsColor.Size = New System.Drawing.Size(60, 32)
        toolTipTitleItem1.Text = "Color Rules"
        toolTipItem12.LeftIndent = 6
        toolTipItem12.Text = "Color rules are designed to colorize records matching a unique condition."
        superToolTip12.Items.Add(toolTipTitleItem1)
        superToolTip12.Items.Add(toolTipItem12)
        bbOptionsColor.SuperTip = superToolTip12
        bbOptionsRight.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        bbOptionsRight.Caption = "Options"
        bbOptionsRight.Id = 134
        bbOptionsRight.ImageOptions.Image = CType(resources.GetObject("bbOptionsRight.ImageOptions.Image"), System.Drawing.Image)
        bbOptionsRight.ImageOptions.LargeImage = CType(resources.GetObject("bbOptionsRight.ImageOptions.LargeImage"), System.Drawing.Image)
        bbOptionsRight.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbHeaderFilterRow), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderFilter), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderAZPanel), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderFind), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderGroupby), New DevExpress.XtraBars.LinkPersistInfo(bbOptionsStickyFilters), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderTagMode, True), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderEditMode), New DevExpress.XtraBars.LinkPersistInfo(bbAllowResize, True), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderPivot, True), New DevExpress.XtraBars.LinkPersistInfo(bbHeaderChart), New DevExpress.XtraBars.LinkPersistInfo(bbOptionsShowPrivate, True), New DevExpress.XtraBars.LinkPersistInfo(bbOptionsShowCompleted), New DevExpress.XtraBars.LinkPersistInfo(bbShowDetailsPanel, True)})
        bbOptionsRight.Name = "bbOptionsRight"
        bbOptionsRight.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        bbOptionsRight.Size = New System.Drawing.Size(0, 32)
        toolTipTitleItem7.Text = "Options"
        toolTipItem9.LeftIndent = 6
        toolTipItem9.Text = "Use this drop down menu to select options " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "such as 'Show Private' and 'Show Completed’"
        superToolTip19.Items.Add(toolTipTitleItem7)
        superToolTip19.Items.Add(toolTipItem9)
        bbOptionsRight.SuperTip = superToolTip19
        bbHeaderFilterRow.Caption = "Show Lookup Row"
        bbHeaderFilterRow.Id = 165
        bbHeaderFilterRow.Name = "bbHeaderFilterRow"
        bbHeaderFilterRow.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbHeaderFilter.Caption = "Show Lookup Advanced"
        bbHeaderFilter.Id = 94
        bbHeaderFilter.Name = "bbHeaderFilter"
        bbHeaderFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbHeaderAZPanel.Caption = "Show A-Z Panel"
        bbHeaderAZPanel.Id = 172
        bbHeaderAZPanel.Name = "bbHeaderAZPanel"
        bbHeaderAZPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbHeaderFind.Caption = "Show Find Panel"
        bbHeaderFind.Id = 96
        bbHeaderFind.Name = "bbHeaderFind"
        bbHeaderFind.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbHeaderGroupby.Caption = "Show Grouping"
        bbHeaderGroupby.Id = 97
        bbHeaderGroupby.Name = "bbHeaderGroupby"
        bbHeaderGroupby.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbOptionsStickyFilters.Caption = "Sticky Lookup"
        bbOptionsStickyFilters.Id = 102
        bbOptionsStickyFilters.Name = "bbOptionsStickyFilters"
        bbOptionsStickyFilters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbHeaderTagMode.Caption = "Tag Mode"
        bbHeaderTagMode.Id = 95
        bbHeaderTagMode.Name = "bbHeaderTagMode"
        bbHeaderEditMode.Caption = "Edit Mode"
        bbHeaderEditMode.Id = 118
        bbHeaderEditMode.Name = "bbHeaderEditMode"
        bbAllowResize.Caption = "Allow Font Resizing"
        bbAllowResize.Id = 393
        bbAllowResize.Name = "bbAllowResize"
        bbHeaderPivot.Caption = "Show Pivot"
        bbHeaderPivot.Id = 92
        bbHeaderPivot.Name = "bbHeaderPivot"
        bbHeaderChart.Caption = "Show Chart"
        bbHeaderChart.Id = 93
        bbHeaderChart.Name = "bbHeaderChart"
        bbOptionsShowPrivate.Caption = "Show Private"
        bbOptionsShowPrivate.Id = 101
        bbOptionsShowPrivate.Name = "bbOptionsShowPrivate"
        bbOptionsShowCompleted.Caption = "Show Completed"
        bbOptionsShowCompleted.Id = 102
        bbOptionsShowCompleted.Name = "bbOptionsShowCompleted"
        bbShowDetailsPanel.Caption = "Show Details Panel"
        bbShowDetailsPanel.Id = 200
        bbShowDetailsPanel.Name = "bbShowDetailsPanel"
        bbShowPanelFilter.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        bbShowPanelFilter.Caption = "Filter Panel"
        bbShowPanelFilter.Id = 207
        bbShowPanelFilter.ImageOptions.ImageIndex = 60
        bbShowPanelFilter.Name = "bbShowPanelFilter"
        bbShowPreviewPanel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        bbShowPreviewPanel.Caption = "Preview Panel"
        bbShowPreviewPanel.Id = 201
        bbShowPreviewPanel.ImageOptions.ImageIndex = 59
        bbShowPreviewPanel.Name = "bbShowPreviewPanel"
        bbShowPreviewPanel.Size = New System.Drawing.Size(0, 32)
        Me.BarAndDockingController1.AppearancesBar.BarAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BarAndDockingController1.AppearancesBar.BarAppearance.Normal.Options.UseBackColor = True
        Me.BarAndDockingController1.PaintStyleName = "OfficeXP"
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = True
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager
        Me.barDockControlTop.Size = New System.Drawing.Size(1925, 36)
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager
        Me.barDockControlBottom.Size = New System.Drawing.Size(1925, 0)
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 36)
        Me.barDockControlLeft.Manager = Me.BarManager
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 414)
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1925, 36)
        Me.barDockControlRight.Manager = Me.BarManager
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 414)
        bbEdit.Caption = "Edit"
        bbEdit.Id = 17
        bbEdit.ImageOptions.ImageIndex = 1
        bbEdit.Name = "bbEdit"
        bbEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        toolTipTitleItem21.Text = "Edit Record"
        toolTipItem21.LeftIndent = 6
        toolTipItem21.Text = "Opens the data entry form to edit the selected reecord."
        superToolTip21.Items.Add(toolTipTitleItem21)
        superToolTip21.Items.Add(toolTipItem21)
        bbEdit.SuperTip = superToolTip21
        bbPrint.Caption = "Print"
        bbPrint.Id = 23
        bbPrint.ImageOptions.ImageIndex = 9
        bbPrint.Name = "bbPrint"
        bbRefreshPanels.Caption = "Refresh"
        bbRefreshPanels.Id = 119
        bbRefreshPanels.ImageOptions.ImageIndex = 24
        bbRefreshPanels.Name = "bbRefreshPanels"
        bbDelete.Caption = "Delete"
        bbDelete.Id = 35
        bbDelete.ImageOptions.ImageIndex = 32
        bbDelete.Name = "bbDelete"
        bbDuplicate.Caption = "Duplicate"
        bbDuplicate.Id = 36
        bbDuplicate.ImageOptions.ImageIndex = 31
        bbDuplicate.Name = "bbDuplicate"
        bbDuplicateWithOptions.Caption = "Duplicate w/Options"
        bbDuplicateWithOptions.Id = 37
        bbDuplicateWithOptions.Name = "bbDuplicateWithOptions"
        bbGoToContactSingle.Caption = "Goto Contact"
        bbGoToContactSingle.Id = 98
        bbGoToContactSingle.ImageOptions.ImageIndex = 47
        bbGoToContactSingle.Name = "bbGoToContactSingle"
        bbGoToContacts.Caption = "Attached Contacts"
        bbGoToContacts.Id = 39
        bbGoToContacts.ImageOptions.ImageIndex = 47
        bbGoToContacts.Name = "bbGoToContacts"
        bbGoToCompanies.Caption = "Attached Companies"
        bbGoToCompanies.Id = 41
        bbGoToCompanies.ImageOptions.ImageIndex = 46
        bbGoToCompanies.Name = "bbGoToCompanies"
        bbGoToGroups.Caption = "Attached Groups"
        bbGoToGroups.Id = 42
        bbGoToGroups.ImageOptions.ImageIndex = 48
        bbGoToGroups.Name = "bbGoToGroups"
        bbGoToOpportunities.Caption = "Attached Opportunities"
        bbGoToOpportunities.Id = 43
        bbGoToOpportunities.ImageOptions.ImageIndex = 49
        bbGoToOpportunities.Name = "bbGoToOpportunities"
        bbCustomizeColumns.Caption = "Customize Columns..."
        bbCustomizeColumns.Id = 48
        bbCustomizeColumns.ImageOptions.ImageIndex = 3
        bbCustomizeColumns.Name = "bbCustomizeColumns"
        bbExpandAll.Caption = "Expand All"
        bbExpandAll.Id = 54
        bbExpandAll.ImageOptions.ImageIndex = 34
        bbExpandAll.Name = "bbExpandAll"
        bbCollapseAll.Caption = "Collapse All"
        bbCollapseAll.Id = 55
        bbCollapseAll.ImageOptions.ImageIndex = 33
        bbCollapseAll.Name = "bbCollapseAll"
        bbAttachToParent.Caption = "Attach to Parent..."
        bbAttachToParent.Id = 57
        bbAttachToParent.ImageOptions.ImageIndex = 56
        bbAttachToParent.Name = "bbAttachToParent"
        bbResetPanels.Caption = "Reset Panels"
        bbResetPanels.Id = 64
        bbResetPanels.Name = "bbResetPanels"
        bbViewToolbar.Caption = "View Toolbar"
        bbViewToolbar.Id = 65
        bbViewToolbar.Name = "bbViewToolbar"
        bbRefresh.Caption = "Refresh"
        bbRefresh.Id = 66
        bbRefresh.ImageOptions.ImageIndex = 24
        bbRefresh.Name = "bbRefresh"
        bbAttachContactToGroup.Caption = "Add Contacts to Groups..."
        bbAttachContactToGroup.Id = 74
        bbAttachContactToGroup.Name = "bbAttachContactToGroup"
        bbAttachContactToCompany.Caption = "Add Contacts to Company..."
        bbAttachContactToCompany.Id = 75
        bbAttachContactToCompany.Name = "bbAttachContactToCompany"
        bbClear.Caption = "Clear"
        bbClear.Id = 76
        bbClear.Name = "bbClear"
        bbReassign.Caption = "Reassign..."
        bbReassign.Id = 77
        bbReassign.Name = "bbReassign"
        bbReschedule.Caption = "Reschedule..."
        bbReschedule.Id = 78
        bbReschedule.Name = "bbReschedule"
        bbChangeValues.Caption = "Change Values..."
        bbChangeValues.Id = 79
        bbChangeValues.Name = "bbChangeValues"
        bbScanforDuplicate.Caption = "Scan For Duplicates..."
        bbScanforDuplicate.Id = 179
        bbScanforDuplicate.Name = "bbScanforDuplicate"
        bbMapIt.Caption = "Map It"
        bbMapIt.Id = 80
        bbMapIt.Name = "bbMapIt"
        bbConvert.Caption = "Convert..."
        bbConvert.Id = 81
        bbConvert.Name = "bbConvert"
        bbFieldCopy.Caption = "Copy Field..."
        bbFieldCopy.Id = 63
        bbFieldCopy.Name = "bbFieldCopy"
        bbFieldSwap.Caption = "Swap Field..."
        bbFieldSwap.Id = 62
        bbFieldSwap.Name = "bbFieldSwap"
        bbFieldReplace.Caption = "Replace Field..."
        bbFieldReplace.Id = 61
        bbFieldReplace.Name = "bbFieldReplace"
        bbColumnEdit.Caption = "Edit Column..."
        bbColumnEdit.Id = 83
        bbColumnEdit.Name = "bbColumnEdit"
        bbColumnAdd.Caption = "Add Column..."
        bbColumnAdd.Id = 84
        bbColumnAdd.Name = "bbColumnAdd"
        bbColumnDuplicate.Caption = "Duplicate Column..."
        bbColumnDuplicate.Id = 85
        bbColumnDuplicate.Name = "bbColumnDuplicate"
        bbColumnFreeze.Caption = "Freeze Column to the left"
        bbColumnFreeze.Id = 86
        bbColumnFreeze.ImageOptions.ImageIndex = 43
        bbColumnFreeze.Name = "bbColumnFreeze"
        bbSelectAll.Caption = "Select All"
        bbSelectAll.Id = 87
        bbSelectAll.Name = "bbSelectAll"
        bbSelectNone.Caption = "Select None"
        bbSelectNone.Id = 88
        bbSelectNone.Name = "bbSelectNone"
        bbOptionsColumns.Caption = "Customize Columns..."
        bbOptionsColumns.Id = 104
        bbOptionsColumns.ImageOptions.ImageIndex = 3
        bbOptionsColumns.Name = "bbOptionsColumns"
        bbSchedule.Caption = "Schedule"
        bbSchedule.Id = 137
        bbSchedule.Name = "bbSchedule"
        bbSelectTeam.Caption = "Select Teams"
        bbSelectTeam.Id = 138
        bbSelectTeam.Name = "bbSelectTeam"
        bbOmitSelected.Caption = "Omit Selected"
        bbOmitSelected.Id = 139
        bbOmitSelected.Name = "bbOmitSelected"
        bbLookupSelected.Caption = "Lookup Selected"
        bbLookupSelected.Id = 140
        bbLookupSelected.Name = "bbLookupSelected"
        bbLookup.Caption = "Advanced"
        bbLookup.Id = 141
        bbLookup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbGoToContacts), New DevExpress.XtraBars.LinkPersistInfo(bbGoToCompanies), New DevExpress.XtraBars.LinkPersistInfo(bbGoToGroups), New DevExpress.XtraBars.LinkPersistInfo(bbGoToOpportunities), New DevExpress.XtraBars.LinkPersistInfo(bbGoToNotAttached, True)})
        bbLookup.Name = "bbLookup"
        bbGoToNotAttached.Caption = "Not Attached"
        bbGoToNotAttached.Id = 117
        bbGoToNotAttached.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbGoToContactNotAttached), New DevExpress.XtraBars.LinkPersistInfo(bbGoToCompanyNotAttached), New DevExpress.XtraBars.LinkPersistInfo(bbGoToGroupNotAttached), New DevExpress.XtraBars.LinkPersistInfo(bbGoToOpportunityNotAttached)})
        bbGoToNotAttached.Name = "bbGoToNotAttached"
        bbGoToContactNotAttached.Caption = "Contacts"
        bbGoToContactNotAttached.Id = 113
        bbGoToContactNotAttached.Name = "bbGoToContactNotAttached"
        bbGoToCompanyNotAttached.Caption = "Companies"
        bbGoToCompanyNotAttached.Id = 114
        bbGoToCompanyNotAttached.Name = "bbGoToCompanyNotAttached"
        bbGoToGroupNotAttached.Caption = "Groups"
        bbGoToGroupNotAttached.Id = 115
        bbGoToGroupNotAttached.Name = "bbGoToGroupNotAttached"
        bbGoToOpportunityNotAttached.Caption = "Opportuities"
        bbGoToOpportunityNotAttached.Id = 116
        bbGoToOpportunityNotAttached.Name = "bbGoToOpportunityNotAttached"
        bbCompleted.Caption = "Completed"
        bbCompleted.Id = 59
        bbCompleted.Name = "bbCompleted"
        bbSelctTeam.Caption = "Select Team"
        bbSelctTeam.Id = 143
        bbSelctTeam.Name = "bbSelctTeam"
        bbSort.Caption = "Sort..."
        bbSort.Id = 51
        bbSort.Name = "bbSort"
        bbBestFit.Caption = "Adjust column widths for best fit"
        bbBestFit.Id = 52
        bbBestFit.Name = "bbBestFit"
        bbAllowScrolling.Caption = "Allow horizontal scrolling"
        bbAllowScrolling.Id = 53
        bbAllowScrolling.Name = "bbAllowScrolling"
        bbColumnOptions.Caption = "Column Options"
        bbColumnOptions.Id = 147
        bbColumnOptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbBestFit), New DevExpress.XtraBars.LinkPersistInfo(bbAllowScrolling)})
        bbColumnOptions.Name = "bbColumnOptions"
        bbData.Caption = "Data"
        bbData.Id = 150
        bbData.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbImportExcel), New DevExpress.XtraBars.LinkPersistInfo(bbExportExcel), New DevExpress.XtraBars.LinkPersistInfo(bbGroupByOpen, True)})
        bbData.Name = "bbData"
        bbImportExcel.Caption = "Import"
        bbImportExcel.Id = 159
        bbImportExcel.Name = "bbImportExcel"
        bbGroupByOpen.Caption = "Open Group By..."
        bbGroupByOpen.Id = 185
        bbGroupByOpen.Name = "bbGroupByOpen"
        bbMarkSelected.Caption = "Mark Selected"
        bbMarkSelected.Id = 166
        bbMarkSelected.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbCompleted), New DevExpress.XtraBars.LinkPersistInfo(bbAssignRecordManager), New DevExpress.XtraBars.LinkPersistInfo(bbFieldReplace, True), New DevExpress.XtraBars.LinkPersistInfo(bbFieldSwap), New DevExpress.XtraBars.LinkPersistInfo(bbFieldCopy)})
        bbMarkSelected.Name = "bbMarkSelected"
        bbAssignRecordManager.Caption = "Assign Record Manager..."
        bbAssignRecordManager.Id = 60
        bbAssignRecordManager.Name = "bbAssignRecordManager"
        bbOptionsEditStyle.Caption = "Edit Style..."
        bbOptionsEditStyle.Id = 169
        bbOptionsEditStyle.Name = "bbOptionsEditStyle"
        bbOptionsDataEntry.Caption = "Data Entry Forms..."
        bbOptionsDataEntry.Id = 170
        bbOptionsDataEntry.Name = "bbOptionsDataEntry"
        bbGroupby.Caption = "Group By This Column"
        bbGroupby.Id = 171
        bbGroupby.Name = "bbGroupby"
        bbPaste.Caption = "Paste"
        bbPaste.Id = 173
        bbPaste.Name = "bbPaste"
        bbCut.Caption = "Cut"
        bbCut.Id = 174
        bbCut.Name = "bbCut"
        bbCopy.Caption = "Copy"
        bbCopy.Id = 175
        bbCopy.Name = "bbCopy"
        bbSelectAllText.Caption = "Select All"
        bbSelectAllText.Id = 176
        bbSelectAllText.Name = "bbSelectAllText"
        bbClearText.Caption = "Clear"
        bbClearText.Id = 177
        bbClearText.Name = "bbClearText"
        bbAttachTo.Caption = "Attach to..."
        bbAttachTo.Id = 178
        bbAttachTo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbAttachToParent), New DevExpress.XtraBars.LinkPersistInfo(bbAttachToContact, True), New DevExpress.XtraBars.LinkPersistInfo(bbAttachToGroups), New DevExpress.XtraBars.LinkPersistInfo(bbAttachToCompanies), New DevExpress.XtraBars.LinkPersistInfo(bbAttachToOpportunities)})
        bbAttachTo.Name = "bbAttachTo"
        bbAttachToContact.Caption = "Contacts..."
        bbAttachToContact.Id = 180
        bbAttachToContact.Name = "bbAttachToContact"
        bbAttachToGroups.Caption = "Groups..."
        bbAttachToGroups.Id = 181
        bbAttachToGroups.Name = "bbAttachToGroups"
        bbAttachToCompanies.Caption = "Companies..."
        bbAttachToCompanies.Id = 182
        bbAttachToCompanies.Name = "bbAttachToCompanies"
        bbAttachToOpportunities.Caption = "Opportunities..."
        bbAttachToOpportunities.Id = 183
        bbAttachToOpportunities.Name = "bbAttachToOpportunities"
        bbunAttachToParent.Caption = "Unattach from Parent..."
        bbunAttachToParent.Id = 189
        bbunAttachToParent.Name = "bbunAttachToParent"
        bbAttachContactToOpportunity.Caption = "Add Contacts to Opportunity..."
        bbAttachContactToOpportunity.Id = 191
        bbAttachContactToOpportunity.Name = "bbAttachContactToOpportunity"
        bbAttachCompanyToOpportunity.Caption = "Attach Company To Opportunity"
        bbAttachCompanyToOpportunity.Id = 192
        bbAttachCompanyToOpportunity.Name = "bbAttachCompanyToOpportunity"
        bbShowTotals.Caption = "Show Totals"
        bbShowTotals.Id = 220
        bbShowTotals.Name = "bbShowTotals"
        bbEmailSelected.Caption = "Send Email..."
        bbEmailSelected.Id = 224
        bbEmailSelected.Name = "bbEmailSelected"
        PopupMenuPanelDates.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbRefreshPanels)})
        PopupMenuPanelDates.Manager = Me.BarManager
        PopupMenuPanelDates.Name = "PopupMenuPanelDates"
        bbHeaderChart1.Caption = "bbHeaderChart1"
        bbHeaderChart1.Id = 133
        bbHeaderChart1.Name = "bbHeaderChart1"
        bbPanels.Caption = "Filter Panels"
        bbPanels.Id = 121
        bbPanels.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbPanelDateRange), New DevExpress.XtraBars.LinkPersistInfo(bbPanelUsers), New DevExpress.XtraBars.LinkPersistInfo(bbPanelPickList1), New DevExpress.XtraBars.LinkPersistInfo(bbPanelPickList2), New DevExpress.XtraBars.LinkPersistInfo(bbPanelLookups), New DevExpress.XtraBars.LinkPersistInfo(bbPanelColorRules), New DevExpress.XtraBars.LinkPersistInfo(bbPanelHideAll, True), New DevExpress.XtraBars.LinkPersistInfo(bbPanelShowAll)})
        bbPanels.Name = "bbPanels"
        bbPanelDateRange.Caption = "Date Range"
        bbPanelDateRange.Id = 123
        bbPanelDateRange.Name = "bbPanelDateRange"
        bbPanelUsers.Caption = "Select Users"
        bbPanelUsers.Id = 124
        bbPanelUsers.Name = "bbPanelUsers"
        bbPanelPickList1.Caption = "Pick List 1"
        bbPanelPickList1.Id = 125
        bbPanelPickList1.Name = "bbPanelPickList1"
        bbPanelPickList2.Caption = "Pick List 2"
        bbPanelPickList2.Id = 126
        bbPanelPickList2.Name = "bbPanelPickList2"
        bbPanelLookups.Caption = "Lookup Queries"
        bbPanelLookups.Id = 127
        bbPanelLookups.Name = "bbPanelLookups"
        bbPanelColorRules.Caption = "Color Rules"
        bbPanelColorRules.Id = 128
        bbPanelColorRules.Name = "bbPanelColorRules"
        bbPanelHideAll.Caption = "Hide All"
        bbPanelHideAll.Id = 129
        bbPanelHideAll.Name = "bbPanelHideAll"
        bbPanelShowAll.Caption = "Show All"
        bbPanelShowAll.Id = 130
        bbPanelShowAll.Name = "bbPanelShowAll"
        bbDesignerColumns.Caption = "Customize Columns"
        bbDesignerColumns.Id = 27
        bbDesignerColumns.ImageOptions.ImageIndex = 3
        bbDesignerColumns.Name = "bbDesignerColumns"
        bbDesignerColumns.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        bbScheduleCall.Caption = "Call..."
        bbScheduleCall.Id = 70
        bbScheduleCall.Name = "bbScheduleCall"
        bbScheduleMeeting.Caption = "Meeting..."
        bbScheduleMeeting.Id = 71
        bbScheduleMeeting.Name = "bbScheduleMeeting"
        bbScheduleToDo.Caption = "To-Do..."
        bbScheduleToDo.Id = 72
        bbScheduleToDo.Name = "bbScheduleToDo"
        bbScheduleOther.Caption = "Other..."
        bbScheduleOther.Id = 73
        bbScheduleOther.Name = "bbScheduleOther"
        bbSelectTeamsSub.Caption = "Team..."
        bbSelectTeamsSub.Id = 90
        bbSelectTeamsSub.Name = "bbSelectTeamsSub"
        bbScheduleSmartTasks.Caption = "Smart Tasks"
        bbScheduleSmartTasks.Id = 111
        bbScheduleSmartTasks.Name = "bbScheduleSmartTasks"
        bbScheduleSmartTasks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        bbScheduleSeries.Caption = "Schedule Series"
        bbScheduleSeries.Id = 112
        bbScheduleSeries.Name = "bbScheduleSeries"
        BarButtonItem3.Caption = "Date Range"
        BarButtonItem3.Id = 122
        BarButtonItem3.Name = "BarButtonItem3"
        PopupMenuGeneric.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbNew), New DevExpress.XtraBars.LinkPersistInfo(bbEdit), New DevExpress.XtraBars.LinkPersistInfo(bbDelete), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicateWithOptions), New DevExpress.XtraBars.LinkPersistInfo(bbChangeValues), New DevExpress.XtraBars.LinkPersistInfo(bbScanforDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbGoToContactSingle, True), New DevExpress.XtraBars.LinkPersistInfo(bbLookup), New DevExpress.XtraBars.LinkPersistInfo(bbOmitSelected), New DevExpress.XtraBars.LinkPersistInfo(bbLookupSelected), New DevExpress.XtraBars.LinkPersistInfo(bbData, True), New DevExpress.XtraBars.LinkPersistInfo(bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(bbSort), New DevExpress.XtraBars.LinkPersistInfo(bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(bbOpenParent, True), New DevExpress.XtraBars.LinkPersistInfo(bbAttachTo), New DevExpress.XtraBars.LinkPersistInfo(bbMarkSelected), New DevExpress.XtraBars.LinkPersistInfo(bbResetPanels, True), New DevExpress.XtraBars.LinkPersistInfo(bbViewToolbar), New DevExpress.XtraBars.LinkPersistInfo(bbPrint), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh)})
        PopupMenuGeneric.Manager = Me.BarManager
        PopupMenuGeneric.Name = "PopupMenuGeneric"
        PopupMenuACTContacts.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbNew), New DevExpress.XtraBars.LinkPersistInfo(bbEdit), New DevExpress.XtraBars.LinkPersistInfo(bbDelete), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbSchedule, True), New DevExpress.XtraBars.LinkPersistInfo(bbLookup), New DevExpress.XtraBars.LinkPersistInfo(bbOmitSelected), New DevExpress.XtraBars.LinkPersistInfo(bbLookupSelected), New DevExpress.XtraBars.LinkPersistInfo(bbEmailSelected, True), New DevExpress.XtraBars.LinkPersistInfo(bbData), New DevExpress.XtraBars.LinkPersistInfo(bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(bbSort), New DevExpress.XtraBars.LinkPersistInfo(bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(bbAttachContactToGroup, True), New DevExpress.XtraBars.LinkPersistInfo(bbAttachContactToCompany), New DevExpress.XtraBars.LinkPersistInfo(bbAttachContactToOpportunity), New DevExpress.XtraBars.LinkPersistInfo(bbResetPanels, True), New DevExpress.XtraBars.LinkPersistInfo(bbPrint), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh)})
        PopupMenuACTContacts.Manager = Me.BarManager
        PopupMenuACTContacts.Name = "PopupMenuACTContacts"
        PopupMenuACTGroups.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbNew), New DevExpress.XtraBars.LinkPersistInfo(bbEdit), New DevExpress.XtraBars.LinkPersistInfo(bbDelete), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbGoToContactSingle, True), New DevExpress.XtraBars.LinkPersistInfo(bbLookup), New DevExpress.XtraBars.LinkPersistInfo(bbOmitSelected), New DevExpress.XtraBars.LinkPersistInfo(bbLookupSelected), New DevExpress.XtraBars.LinkPersistInfo(bbData, True), New DevExpress.XtraBars.LinkPersistInfo(bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(bbSort), New DevExpress.XtraBars.LinkPersistInfo(bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(bbResetPanels, True), New DevExpress.XtraBars.LinkPersistInfo(bbPrint), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh)})
        PopupMenuACTGroups.Manager = Me.BarManager
        PopupMenuACTGroups.Name = "PopupMenuACTGroups"
        PopupMenuACTActivity.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbSchedule), New DevExpress.XtraBars.LinkPersistInfo(bbEdit), New DevExpress.XtraBars.LinkPersistInfo(bbClear), New DevExpress.XtraBars.LinkPersistInfo(bbDelete), New DevExpress.XtraBars.LinkPersistInfo(bbReassign, True), New DevExpress.XtraBars.LinkPersistInfo(bbReschedule), New DevExpress.XtraBars.LinkPersistInfo(bbChangeValues), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicateWithOptions), New DevExpress.XtraBars.LinkPersistInfo(bbGoToContactSingle, True), New DevExpress.XtraBars.LinkPersistInfo(bbLookup), New DevExpress.XtraBars.LinkPersistInfo(bbData, True), New DevExpress.XtraBars.LinkPersistInfo(bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(bbSort), New DevExpress.XtraBars.LinkPersistInfo(bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(bbAttachToParent, True), New DevExpress.XtraBars.LinkPersistInfo(bbunAttachToParent), New DevExpress.XtraBars.LinkPersistInfo(bbOpenParent), New DevExpress.XtraBars.LinkPersistInfo(bbMapIt), New DevExpress.XtraBars.LinkPersistInfo(bbResetPanels, True), New DevExpress.XtraBars.LinkPersistInfo(bbPrint), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh)})
        PopupMenuACTActivity.Manager = Me.BarManager
        PopupMenuACTActivity.Name = "PopupMenuACTActivity"
        PopupMenuACTOpportunities.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbNew), New DevExpress.XtraBars.LinkPersistInfo(bbEdit), New DevExpress.XtraBars.LinkPersistInfo(bbDelete), New DevExpress.XtraBars.LinkPersistInfo(bbDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbConvert), New DevExpress.XtraBars.LinkPersistInfo(bbChangeValues, True), New DevExpress.XtraBars.LinkPersistInfo(bbGoToContactSingle, True), New DevExpress.XtraBars.LinkPersistInfo(bbLookup), New DevExpress.XtraBars.LinkPersistInfo(bbOmitSelected), New DevExpress.XtraBars.LinkPersistInfo(bbLookupSelected), New DevExpress.XtraBars.LinkPersistInfo(bbData, True), New DevExpress.XtraBars.LinkPersistInfo(bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(bbSort), New DevExpress.XtraBars.LinkPersistInfo(bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(bbResetPanels, True), New DevExpress.XtraBars.LinkPersistInfo(bbPrint), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh)})
        PopupMenuACTOpportunities.Manager = Me.BarManager
        PopupMenuACTOpportunities.Name = "PopupMenuACTOpportunities"
        PopupMenuColumns.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbGroupby), New DevExpress.XtraBars.LinkPersistInfo(bbColumnEdit, True), New DevExpress.XtraBars.LinkPersistInfo(bbColumnAdd), New DevExpress.XtraBars.LinkPersistInfo(bbColumnDuplicate), New DevExpress.XtraBars.LinkPersistInfo(bbColumnFreeze), New DevExpress.XtraBars.LinkPersistInfo(bbShowTotals, True)})
        PopupMenuColumns.Manager = Me.BarManager
        PopupMenuColumns.Name = "PopupMenuColumns"
        PopupMenuPanelUsersTeams.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbSelectAll), New DevExpress.XtraBars.LinkPersistInfo(bbSelectNone), New DevExpress.XtraBars.LinkPersistInfo(bbSelctTeam), New DevExpress.XtraBars.LinkPersistInfo(bbRefresh, True)})
        PopupMenuPanelUsersTeams.Manager = Me.BarManager
        PopupMenuPanelUsersTeams.Name = "PopupMenuPanelUsersTeams"
    End Sub


End Class
