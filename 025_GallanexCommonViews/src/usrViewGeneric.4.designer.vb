Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart3()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
Me.mnuAttachToParentActivity2.Text = "Attacht to <Project>"
Me.mnuGotoNotAttached.Key = "mnuGotoNotAttached"
Me.mnuGotoNotAttached.Name = "mnuGotoNotAttached"
Me.mnuGotoNotAttached.Text = "Lookup Not-attached"
Me.mnuGoToContactsNotAttached.Key = "mnuGoToContactsNotAttached"
Me.mnuGoToContactsNotAttached.Name = "mnuGoToContactsNotAttached"
Me.mnuGoToContactsNotAttached.Text = "Not-attached Contacts"
Me.mnuGoToCompaniesNotAttached.Key = "mnuGoToCompaniesNotAttached"
Me.mnuGoToCompaniesNotAttached.Name = "mnuGoToCompaniesNotAttached"
Me.mnuGoToCompaniesNotAttached.Text = "Not-attached Companies"
Me.mnuGotoGroupsNotAttached.Key = "mnuGotoGroupsNotAttached"
Me.mnuGotoGroupsNotAttached.Name = "mnuGotoGroupsNotAttached"
Me.mnuGotoGroupsNotAttached.Text = "Not-attached Groups"
Me.mnuGotoOpportunitiesNotAttached.Key = "mnuGotoOpportunitiesNotAttached"
Me.mnuGotoOpportunitiesNotAttached.Name = "mnuGotoOpportunitiesNotAttached"
Me.mnuGotoOpportunitiesNotAttached.Text = "Not-attached Opportunities"
Me.mnuOmitSelected.Key = "mnuOmitSelected"
Me.mnuOmitSelected.Name = "mnuOmitSelected"
Me.mnuOmitSelected.Text = "Omit Selected"
Me.mnuLookupSelected.Key = "mnuLookupSelected"
Me.mnuLookupSelected.Name = "mnuLookupSelected"
Me.mnuLookupSelected.Text = "Lookup Selected"
Me.mnu_attach.ImageIndex = 56
Me.mnu_attach.Key = "mnu_attach"
Me.mnu_attach.Name = "mnu_attach"
Me.mnu_attach.Text = "Attach"
Me.mnu_attach.ToolTipText = "Attach a record..."
Me.mnuMarkManager.Key = "mnuMarkManager"
Me.mnuMarkManager.Name = "mnuMarkManager"
Me.mnuMarkManager.Text = "Assign Record Manager..."
Me.mnuACT_DateRange.CommandType = Janus.Windows.UI.CommandBars.CommandType.ControlContainer
Me.mnuACT_DateRange.IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
Me.mnuACT_DateRange.Key = "mnuACT_DateRange"
Me.mnuACT_DateRange.Name = "mnuACT_DateRange"
Me.mnuACT_DateRange.Text = "Dates:"
Me.mnuACT_RecordManager.Key = "mnuACT_RecordManager"
Me.mnuACT_RecordManager.Name = "mnuACT_RecordManager"
Me.mnuACT_RecordManager.Text = "Select Users"
Me.mnuACT_PickList1.CommandType = Janus.Windows.UI.CommandBars.CommandType.ControlContainer
Me.mnuACT_PickList1.IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
Me.mnuACT_PickList1.Key = "mnuACT_PickList1"
Me.mnuACT_PickList1.Name = "mnuACT_PickList1"
Me.mnuACT_PickList1.Text = "PickList1"
Me.mnuACT_PickList2.CommandType = Janus.Windows.UI.CommandBars.CommandType.ControlContainer
Me.mnuACT_PickList2.IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
Me.mnuACT_PickList2.Key = "mnuACT_PickList2"
Me.mnuACT_PickList2.Name = "mnuACT_PickList2"
Me.mnuACT_PickList2.Text = "PickList2"
Me.lblDates.Enabled = Janus.Windows.UI.InheritableBoolean.False
Me.lblDates.Key = "lblDates"
Me.lblDates.Name = "lblDates"
Me.lblDates.Text = "Dates:"
Me.ContextMenuGeneric.CommandManager = Me.UiCommandManager1
Me.ContextMenuGeneric.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew2, Me.mnuEntityEdit2, Me.mnuEntityDelete2, Me.mnuEntityDuplicate2, Me.mnuEntityDuplicatewithPattern3, Me.Separator18, Me.mnuGoToContact1, Me.mnuGoto1, Me.mnuOmitSelected1, Me.mnuLookupSelected1, Me.Separator19, Me.mnuDesignerColumns7, Me.mnuColumns1, Me.mnuExpand2, Me.mnuCollapse2, Me.Separator39, Me.OpenParent1, Me.mnuAttachToParent1, Me.mnuMarkLogicalFields1, Me.Separator34, Me.mnuDockedReset2, Me.mnuViewToolbar1, Me.mnuRefresh1})
Me.ContextMenuGeneric.Key = "ContextMenuGeneric"
Me.mnuEntityNew2.Key = "mnuEntityNew"
Me.mnuEntityNew2.Name = "mnuEntityNew2"
Me.mnuEntityEdit2.Key = "mnuEntityEdit"
Me.mnuEntityEdit2.Name = "mnuEntityEdit2"
Me.mnuEntityDelete2.Key = "mnuEntityDelete"
Me.mnuEntityDelete2.Name = "mnuEntityDelete2"
Me.mnuEntityDuplicate2.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate2.Name = "mnuEntityDuplicate2"
Me.mnuEntityDuplicatewithPattern3.Key = "mnuEntityDuplicatewithPattern"
Me.mnuEntityDuplicatewithPattern3.Name = "mnuEntityDuplicatewithPattern3"
Me.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator18.Key = "Separator"
Me.Separator18.Name = "Separator18"
Me.mnuGoToContact1.Key = "mnuGoToContact"
Me.mnuGoToContact1.Name = "mnuGoToContact1"
Me.mnuGoto1.Key = "mnuGoto"
Me.mnuGoto1.Name = "mnuGoto1"
Me.mnuOmitSelected1.Key = "mnuOmitSelected"
Me.mnuOmitSelected1.Name = "mnuOmitSelected1"
Me.mnuLookupSelected1.Key = "mnuLookupSelected"
Me.mnuLookupSelected1.Name = "mnuLookupSelected1"
Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator19.Key = "Separator"
Me.Separator19.Name = "Separator19"
Me.mnuDesignerColumns7.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns7.Name = "mnuDesignerColumns7"
Me.mnuColumns1.Key = "mnuColumns"
Me.mnuColumns1.Name = "mnuColumns1"
Me.mnuExpand2.Key = "mnuExpand"
Me.mnuExpand2.Name = "mnuExpand2"
Me.mnuCollapse2.Key = "mnuCollapse"
Me.mnuCollapse2.Name = "mnuCollapse2"
Me.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator39.Key = "Separator"
Me.Separator39.Name = "Separator39"
Me.OpenParent1.Key = "mnuOpenParent"
Me.OpenParent1.Name = "OpenParent1"
Me.mnuAttachToParent1.Key = "mnuAttachToParent"
Me.mnuAttachToParent1.Name = "mnuAttachToParent1"
Me.mnuMarkLogicalFields1.Key = "mnuMarkSelected"
Me.mnuMarkLogicalFields1.Name = "mnuMarkLogicalFields1"
Me.Separator34.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator34.Key = "Separator"
Me.Separator34.Name = "Separator34"
Me.mnuDockedReset2.Key = "mnuDockedReset"
Me.mnuDockedReset2.Name = "mnuDockedReset2"
Me.mnuViewToolbar1.Key = "mnuViewToolbar"
Me.mnuViewToolbar1.Name = "mnuViewToolbar1"
Me.mnuRefresh1.Key = "mnuRefresh"
Me.mnuRefresh1.Name = "mnuRefresh1"
Me.ContextMenuColumns.CommandManager = Me.UiCommandManager1
Me.ContextMenuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColumnEditDetails1, Me.mnuColumnsAddNew1, Me.mnuColumnsDuplicate1, Me.mnuColumnsFrozen1, Me.Separator25})
Me.ContextMenuColumns.Key = "ContextMenuColumns"
Me.mnuColumnEditDetails1.Key = "mnuColumnEditDetails"
Me.mnuColumnEditDetails1.Name = "mnuColumnEditDetails1"
Me.mnuColumnsAddNew1.Key = "mnuColumnsAddNew"
Me.mnuColumnsAddNew1.Name = "mnuColumnsAddNew1"
Me.mnuColumnsDuplicate1.Key = "mnuColumnsDuplicate"
Me.mnuColumnsDuplicate1.Name = "mnuColumnsDuplicate1"
Me.mnuColumnsFrozen1.Key = "mnuColumnsFrozen"
Me.mnuColumnsFrozen1.Name = "mnuColumnsFrozen1"
Me.mnuColumnsFrozen1.Text = "Freeze Column to the left"
Me.Separator25.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator25.Key = "Separator"
Me.Separator25.Name = "Separator25"
Me.ContextMenuPanelUsersTeams.CommandManager = Me.UiCommandManager1
Me.ContextMenuPanelUsersTeams.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectNone1, Me.mnuSelectTeams1, Me.Separator22, Me.mnuSelectorRefresh1})
Me.ContextMenuPanelUsersTeams.Key = "ContextMenuPanelUserTeams"
Me.mnuSelectAll1.Key = "mnuSelectAll"
Me.mnuSelectAll1.Name = "mnuSelectAll1"
Me.mnuSelectNone1.Key = "mnuSelectNone"
Me.mnuSelectNone1.Name = "mnuSelectNone1"
Me.mnuSelectTeams1.Key = "mnuSelectTeams"
Me.mnuSelectTeams1.Name = "mnuSelectTeams1"
Me.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator22.Key = "Separator"
Me.Separator22.Name = "Separator22"
Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
Me.ContextMenuPanelDates.CommandManager = Me.UiCommandManager1
Me.ContextMenuPanelDates.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectorRefresh3})
Me.ContextMenuPanelDates.Key = "ContextMenuPanelDates"
Me.mnuSelectorRefresh3.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh3.Name = "mnuSelectorRefresh3"
Me.ContextMenuPanelGeneric.CommandManager = Me.UiCommandManager1
Me.ContextMenuPanelGeneric.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll4, Me.mnuSelectNone4, Me.Separator4, Me.mnuSelectorRefresh4})
Me.ContextMenuPanelGeneric.Key = "ContextMenuPanelGeneric"
Me.mnuSelectAll4.Key = "mnuSelectAll"
Me.mnuSelectAll4.Name = "mnuSelectAll4"
Me.mnuSelectNone4.Key = "mnuSelectNone"
Me.mnuSelectNone4.Name = "mnuSelectNone4"
Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator4.Key = "Separator"
Me.Separator4.Name = "Separator4"
Me.mnuSelectorRefresh4.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh4.Name = "mnuSelectorRefresh4"
Me.ContextMenuPanelCustom1.CommandManager = Me.UiCommandManager1
Me.ContextMenuPanelCustom1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll3, Me.mnuSelectNone3, Me.Separator42})
Me.ContextMenuPanelCustom1.Key = "ContextMenuPanelCustom1"
Me.mnuSelectAll3.Key = "mnuSelectAll"
Me.mnuSelectAll3.Name = "mnuSelectAll3"
Me.mnuSelectNone3.Key = "mnuSelectNone"
Me.mnuSelectNone3.Name = "mnuSelectNone3"
Me.Separator42.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator42.Key = "Separator"
Me.Separator42.Name = "Separator42"
Me.ContextMenuPanelCustom2.CommandManager = Me.UiCommandManager1
Me.ContextMenuPanelCustom2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll5, Me.mnuSelectNone5, Me.Separator44})
Me.ContextMenuPanelCustom2.Key = "ContextMenuPanelCustom2"
Me.mnuSelectAll5.Key = "mnuSelectAll"
Me.mnuSelectAll5.Name = "mnuSelectAll5"
Me.mnuSelectNone5.Key = "mnuSelectNone"
Me.mnuSelectNone5.Name = "mnuSelectNone5"
Me.Separator44.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator44.Key = "Separator"
Me.Separator44.Name = "Separator44"
Me.ContextMenuACTContacts.CommandManager = Me.UiCommandManager1
Me.ContextMenuACTContacts.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew6, Me.mnuEntityEdit6, Me.mnuEntityDelete5, Me.mnuEntityDuplicate3, Me.Separator46, Me.mnuActivitySchedule1, Me.mnuGoto2, Me.mnuOmitSelected2, Me.mnuLookupSelected2, Me.Separator48, Me.mnuDesignerColumns4, Me.mnuColumns2, Me.mnuExpand3, Me.mnuCollapse3, Me.Separator47, Me.mnuAddContactsToGroup1, Me.mnuAddContactsToCompany1, Me.Separator49, Me.mnuResetPanels1, Me.mnuRefresh3})
Me.ContextMenuACTContacts.Key = "ContextMenuACTContacts"
Me.mnuEntityNew6.Key = "mnuEntityNew"
Me.mnuEntityNew6.Name = "mnuEntityNew6"
Me.mnuEntityEdit6.Key = "mnuEntityEdit"
Me.mnuEntityEdit6.Name = "mnuEntityEdit6"
Me.mnuEntityDelete5.Key = "mnuEntityDelete"
Me.mnuEntityDelete5.Name = "mnuEntityDelete5"
Me.mnuEntityDuplicate3.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate3.Name = "mnuEntityDuplicate3"
Me.Separator46.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator46.Key = "Separator"
Me.Separator46.Name = "Separator46"
Me.mnuActivitySchedule1.Key = "mnuActivitySchedule"
Me.mnuActivitySchedule1.Name = "mnuActivitySchedule1"
Me.mnuGoto2.Key = "mnuGoto"
Me.mnuGoto2.Name = "mnuGoto2"
Me.mnuOmitSelected2.Key = "mnuOmitSelected"
Me.mnuOmitSelected2.Name = "mnuOmitSelected2"
Me.mnuLookupSelected2.Key = "mnuLookupSelected"
Me.mnuLookupSelected2.Name = "mnuLookupSelected2"
Me.Separator48.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator48.Key = "Separator"
Me.Separator48.Name = "Separator48"
Me.mnuDesignerColumns4.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns4.Name = "mnuDesignerColumns4"
Me.mnuDesignerColumns4.Text = "Customize Columns..."
Me.mnuColumns2.Key = "mnuColumns"
Me.mnuColumns2.Name = "mnuColumns2"
Me.mnuExpand3.Key = "mnuExpand"
Me.mnuExpand3.Name = "mnuExpand3"
Me.mnuCollapse3.Key = "mnuCollapse"
Me.mnuCollapse3.Name = "mnuCollapse3"
Me.Separator47.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator47.Key = "Separator"
Me.Separator47.Name = "Separator47"
Me.mnuAddContactsToGroup1.Key = "mnuAddContactsToGroup"
Me.mnuAddContactsToGroup1.Name = "mnuAddContactsToGroup1"
Me.mnuAddContactsToCompany1.Key = "mnuAddContactsToCompany"
Me.mnuAddContactsToCompany1.Name = "mnuAddContactsToCompany1"
Me.Separator49.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator49.Key = "Separator"
Me.Separator49.Name = "Separator49"
Me.mnuResetPanels1.Key = "mnuResetPanels"
Me.mnuResetPanels1.Name = "mnuResetPanels1"
Me.mnuRefresh3.Key = "mnuRefresh"
Me.mnuRefresh3.Name = "mnuRefresh3"
Me.ContextMenuACTCompanies.CommandManager = Me.UiCommandManager1
Me.ContextMenuACTCompanies.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew7, Me.mnuEntityEdit5, Me.mnuEntityDelete4, Me.mnuEntityDuplicate5, Me.Separator23, Me.mnuGoToContact3, Me.mnuGoto3, Me.mnuOmitSelected3, Me.mnuLookupSelected3, Me.Separator24, Me.mnuDesignerColumns5, Me.mnuColumns3, Me.mnuExpand1, Me.mnuCollapse1, Me.Separator28, Me.mnuDockedReset1, Me.mnuRefresh5})
Me.ContextMenuACTCompanies.Key = "ContextMenuACTCompanies"
Me.mnuEntityNew7.Key = "mnuEntityNew"
Me.mnuEntityNew7.Name = "mnuEntityNew7"
Me.mnuEntityEdit5.Key = "mnuEntityEdit"
Me.mnuEntityEdit5.Name = "mnuEntityEdit5"
Me.mnuEntityDelete4.Key = "mnuEntityDelete"
Me.mnuEntityDelete4.Name = "mnuEntityDelete4"
Me.mnuEntityDuplicate5.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate5.Name = "mnuEntityDuplicate5"
Me.Separator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator23.Key = "Separator"
Me.Separator23.Name = "Separator23"
Me.mnuGoToContact3.Key = "mnuGoToContact"
Me.mnuGoToContact3.Name = "mnuGoToContact3"
Me.mnuGoto3.Key = "mnuGoto"
Me.mnuGoto3.Name = "mnuGoto3"
Me.mnuOmitSelected3.Key = "mnuOmitSelected"
Me.mnuOmitSelected3.Name = "mnuOmitSelected3"
Me.mnuLookupSelected3.Key = "mnuLookupSelected"
Me.mnuLookupSelected3.Name = "mnuLookupSelected3"
Me.Separator24.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator24.Key = "Separator"
Me.Separator24.Name = "Separator24"
Me.mnuDesignerColumns5.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns5.Name = "mnuDesignerColumns5"
Me.mnuDesignerColumns5.Text = "Customize Columns..."
Me.mnuColumns3.Key = "mnuColumns"
Me.mnuColumns3.Name = "mnuColumns3"
Me.mnuExpand1.Key = "mnuExpand"
Me.mnuExpand1.Name = "mnuExpand1"
Me.mnuCollapse1.Key = "mnuCollapse"
Me.mnuCollapse1.Name = "mnuCollapse1"
Me.Separator28.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator28.Key = "Separator"
Me.Separator28.Name = "Separator28"
Me.mnuDockedReset1.Key = "mnuDockedReset"
Me.mnuDockedReset1.Name = "mnuDockedReset1"
Me.mnuRefresh5.Key = "mnuRefresh"
Me.mnuRefresh5.Name = "mnuRefresh5"
Me.ContextMenuACTGroups.CommandManager = Me.UiCommandManager1
Me.ContextMenuACTGroups.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew8, Me.mnuEntityEdit7, Me.mnuEntityDelete7, Me.mnuEntityDuplicate6, Me.Separator30, Me.mnuGoToContact4, Me.mnuGoto4, Me.mnuOmitSelected4, Me.mnuLookupSelected4, Me.Separator32, Me.mnuDesignerColumns6, Me.mnuColumns4, Me.mnuExpand4, Me.mnuCollapse4, Me.Separator35, Me.mnuResetPanels2, Me.mnuRefresh6})
Me.ContextMenuACTGroups.Key = "ContextMenuACTGroups"
Me.mnuEntityNew8.Key = "mnuEntityNew"
Me.mnuEntityNew8.Name = "mnuEntityNew8"
Me.mnuEntityEdit7.Key = "mnuEntityEdit"
Me.mnuEntityEdit7.Name = "mnuEntityEdit7"
Me.mnuEntityDelete7.Key = "mnuEntityDelete"
Me.mnuEntityDelete7.Name = "mnuEntityDelete7"
Me.mnuEntityDuplicate6.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate6.Name = "mnuEntityDuplicate6"
Me.Separator30.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator30.Key = "Separator"
Me.Separator30.Name = "Separator30"
Me.mnuGoToContact4.Key = "mnuGoToContact"
Me.mnuGoToContact4.Name = "mnuGoToContact4"
Me.mnuGoto4.Key = "mnuGoto"
Me.mnuGoto4.Name = "mnuGoto4"
Me.mnuOmitSelected4.Key = "mnuOmitSelected"
Me.mnuOmitSelected4.Name = "mnuOmitSelected4"
Me.mnuLookupSelected4.Key = "mnuLookupSelected"
Me.mnuLookupSelected4.Name = "mnuLookupSelected4"
Me.Separator32.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator32.Key = "Separator"
Me.Separator32.Name = "Separator32"
Me.mnuDesignerColumns6.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns6.Name = "mnuDesignerColumns6"
Me.mnuColumns4.Key = "mnuColumns"
Me.mnuColumns4.Name = "mnuColumns4"
Me.mnuExpand4.Key = "mnuExpand"
Me.mnuExpand4.Name = "mnuExpand4"
Me.mnuCollapse4.Key = "mnuCollapse"
Me.mnuCollapse4.Name = "mnuCollapse4"
Me.Separator35.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator35.Key = "Separator"
Me.Separator35.Name = "Separator35"
Me.mnuResetPanels2.Key = "mnuResetPanels"
Me.mnuResetPanels2.Name = "mnuResetPanels2"
Me.mnuRefresh6.Key = "mnuRefresh"
Me.mnuRefresh6.Name = "mnuRefresh6"
Me.ContextMenuACTOpportunities.CommandManager = Me.UiCommandManager1
Me.ContextMenuACTOpportunities.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew9, Me.mnuEntityEdit8, Me.mnuEntityDelete8, Me.mnuEntityDuplicate7, Me.Separator38, Me.mnuMarkManager2, Me.mnuEntityChangeValues1, Me.Separator17, Me.mnuGoToContact5, Me.mnuGoto5, Me.mnuOmitSelected5, Me.mnuLookupSelected5, Me.Separator40, Me.mnuDesignerColumns3, Me.mnuColumns5, Me.mnuExpand5, Me.mnuCollapse5, Me.Separator43, Me.mnuDockedReset3, Me.mnuRefresh7})
Me.ContextMenuACTOpportunities.Key = "ContextMenuACTOpportunities"
Me.mnuEntityNew9.Key = "mnuEntityNew"
Me.mnuEntityNew9.Name = "mnuEntityNew9"
Me.mnuEntityEdit8.Key = "mnuEntityEdit"
Me.mnuEntityEdit8.Name = "mnuEntityEdit8"
Me.mnuEntityDelete8.Key = "mnuEntityDelete"
Me.mnuEntityDelete8.Name = "mnuEntityDelete8"
Me.mnuEntityDuplicate7.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate7.Name = "mnuEntityDuplicate7"
Me.Separator38.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator38.Key = "Separator"
Me.Separator38.Name = "Separator38"
Me.mnuMarkManager2.Key = "mnuMarkManager"
Me.mnuMarkManager2.Name = "mnuMarkManager2"
Me.mnuEntityChangeValues1.Key = "mnuEntityChangeValues"
Me.mnuEntityChangeValues1.Name = "mnuEntityChangeValues1"
Me.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator17.Key = "Separator"
Me.Separator17.Name = "Separator17"
Me.mnuGoToContact5.Key = "mnuGoToContact"
Me.mnuGoToContact5.Name = "mnuGoToContact5"
Me.mnuGoto5.Key = "mnuGoto"
Me.mnuGoto5.Name = "mnuGoto5"
Me.mnuOmitSelected5.Key = "mnuOmitSelected"
Me.mnuOmitSelected5.Name = "mnuOmitSelected5"
Me.mnuLookupSelected5.Key = "mnuLookupSelected"
Me.mnuLookupSelected5.Name = "mnuLookupSelected5"
Me.Separator40.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator40.Key = "Separator"
Me.Separator40.Name = "Separator40"
Me.mnuDesignerColumns3.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns3.Name = "mnuDesignerColumns3"
Me.mnuColumns5.Key = "mnuColumns"
Me.mnuColumns5.Name = "mnuColumns5"
Me.mnuExpand5.Key = "mnuExpand"
Me.mnuExpand5.Name = "mnuExpand5"
Me.mnuCollapse5.Key = "mnuCollapse"
Me.mnuCollapse5.Name = "mnuCollapse5"
Me.Separator43.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator43.Key = "Separator"
Me.Separator43.Name = "Separator43"
Me.mnuDockedReset3.Key = "mnuDockedReset"
Me.mnuDockedReset3.Name = "mnuDockedReset3"
Me.mnuRefresh7.Key = "mnuRefresh"
Me.mnuRefresh7.Name = "mnuRefresh7"
Me.ContextMenuACTActivity.CommandManager = Me.UiCommandManager1
Me.ContextMenuACTActivity.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNewActivity, Me.mnuEntityEditActivity, Me.mnuEntityClearActivity, Me.mnuEntityDelete9, Me.Separator50, Me.mnuEntityReassignActivity, Me.mnuEntityReschedule1, Me.mnuEntityChangeValuesActivity, Me.Separator8, Me.mnuGoToContactActivity, Me.mnuGoto6, Me.Separator14, Me.mnuDesignerColumns8, Me.mnuColumns6, Me.mnuExpand6, Me.mnuCollapse6, Me.Separator51, Me.mnuAttachToParentActivity1, Me.mnuOpenParentActivity, Me.mnuMapItActivity, Me.Separator16, Me.mnuDockedReset4, Me.mnuRefresh4})
Me.ContextMenuACTActivity.Key = "ContextMenuACTActivity"
Me.mnuEntityNewActivity.Key = "mnuEntityNew"
Me.mnuEntityNewActivity.Name = "mnuEntityNewActivity"
Me.mnuEntityEditActivity.Key = "mnuEntityEdit"
Me.mnuEntityEditActivity.Name = "mnuEntityEditActivity"
Me.mnuEntityClearActivity.Key = "mnuEntityClear"
Me.mnuEntityClearActivity.Name = "mnuEntityClearActivity"
Me.mnuEntityDelete9.Key = "mnuEntityDelete"
Me.mnuEntityDelete9.Name = "mnuEntityDelete9"
Me.Separator50.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator50.Key = "Separator"
Me.Separator50.Name = "Separator50"
Me.mnuEntityReassignActivity.Key = "mnuEntityReassign"
Me.mnuEntityReassignActivity.Name = "mnuEntityReassignActivity"
Me.mnuEntityReschedule1.Key = "mnuEntityReschedule"
Me.mnuEntityReschedule1.Name = "mnuEntityReschedule1"
Me.mnuEntityChangeValuesActivity.Key = "mnuEntityChangeValues"
Me.mnuEntityChangeValuesActivity.Name = "mnuEntityChangeValuesActivity"
Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator8.Key = "Separator"
Me.Separator8.Name = "Separator8"
Me.mnuGoToContactActivity.Key = "mnuGoToContacts"
Me.mnuGoToContactActivity.Name = "mnuGoToContactActivity"
Me.mnuGoToContactActivity.Text = "Go To Contact"
Me.mnuGoto6.Key = "mnuGoto"
Me.mnuGoto6.Name = "mnuGoto6"
Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator14.Key = "Separator"
Me.Separator14.Name = "Separator14"
Me.mnuDesignerColumns8.Key = "mnuDesignerColumns"
Me.mnuDesignerColumns8.Name = "mnuDesignerColumns8"
Me.mnuColumns6.Key = "mnuColumns"
Me.mnuColumns6.Name = "mnuColumns6"
Me.mnuExpand6.Key = "mnuExpand"
Me.mnuExpand6.Name = "mnuExpand6"
Me.mnuCollapse6.Key = "mnuCollapse"
Me.mnuCollapse6.Name = "mnuCollapse6"
Me.Separator51.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator51.Key = "Separator"
Me.Separator51.Name = "Separator51"
Me.mnuAttachToParentActivity1.Key = "mnuAttachToParentActivity"
Me.mnuAttachToParentActivity1.Name = "mnuAttachToParentActivity1"
Me.mnuOpenParentActivity.Key = "mnuOpenParent"
Me.mnuOpenParentActivity.Name = "mnuOpenParentActivity"
Me.mnuMapItActivity.Key = "mnuMapIt"
Me.mnuMapItActivity.Name = "mnuMapItActivity"
Me.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator16.Key = "Separator"
Me.Separator16.Name = "Separator16"
Me.mnuDockedReset4.Key = "mnuDockedReset"
Me.mnuDockedReset4.Name = "mnuDockedReset4"
Me.mnuRefresh4.Key = "mnuRefresh"
Me.mnuRefresh4.Name = "mnuRefresh4"
Me.ContextMenuPicklist.CommandManager = Me.UiCommandManager1
Me.ContextMenuPicklist.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew4, Me.mnuEntityEdit4, Me.mnuEntityDelete6, Me.mnuEntityDuplicate4, Me.mnuEntityDuplicatewithPattern2, Me.Separator13, Me.mnuDesigner3, Me.Separator15, Me.mnuRefresh2, Me.Separator20})
Me.ContextMenuPicklist.Key = "ContextMenuPicklist"
Me.mnuEntityNew4.Key = "mnuEntityNew"
Me.mnuEntityNew4.Name = "mnuEntityNew4"
Me.mnuEntityEdit4.Key = "mnuEntityEdit"
Me.mnuEntityEdit4.Name = "mnuEntityEdit4"
Me.mnuEntityDelete6.Key = "mnuEntityDelete"
Me.mnuEntityDelete6.Name = "mnuEntityDelete6"
Me.mnuEntityDuplicate4.Key = "mnuEntityDuplicate"
Me.mnuEntityDuplicate4.Name = "mnuEntityDuplicate4"
Me.mnuEntityDuplicatewithPattern2.Key = "mnuEntityDuplicatewithPattern"
Me.mnuEntityDuplicatewithPattern2.Name = "mnuEntityDuplicatewithPattern2"
Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator13.Key = "Separator"
Me.Separator13.Name = "Separator13"
Me.mnuDesigner3.Key = "mnuDesigner"
Me.mnuDesigner3.Name = "mnuDesigner3"
Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator15.Key = "Separator"
Me.Separator15.Name = "Separator15"
Me.mnuRefresh2.Key = "mnuRefresh"
Me.mnuRefresh2.Name = "mnuRefresh2"
Me.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator20.Key = "Separator"
Me.Separator20.Name = "Separator20"
Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
Me.imgMenu.Images.SetKeyName(0, "tb_Chart.png")
Me.imgMenu.Images.SetKeyName(1, "tb_Edit.png")
Me.imgMenu.Images.SetKeyName(2, "tb_Group.png")
Me.imgMenu.Images.SetKeyName(3, "tb_Fields.png")
Me.imgMenu.Images.SetKeyName(4, "tb_MoveFirst.png")
Me.imgMenu.Images.SetKeyName(5, "tb_MoveLast.png")
Me.imgMenu.Images.SetKeyName(6, "tb_MoveNext.png")
Me.imgMenu.Images.SetKeyName(7, "tb_MovePrevious.png")
Me.imgMenu.Images.SetKeyName(8, "tb_open.png")
Me.imgMenu.Images.SetKeyName(9, "tb_Print.png")
Me.imgMenu.Images.SetKeyName(10, "tb_Save.png")
Me.imgMenu.Images.SetKeyName(11, "tb_SidePanelLeft.png")
Me.imgMenu.Images.SetKeyName(12, "tb_SidePanelLeftOpen.png")
Me.imgMenu.Images.SetKeyName(13, "tb_Style.png")
Me.imgMenu.Images.SetKeyName(14, "tb_Toolbar.png")
Me.imgMenu.Images.SetKeyName(15, "tb_ViewDetails.png")
Me.imgMenu.Images.SetKeyName(16, "tb_ViewList.png")
Me.imgMenu.Images.SetKeyName(17, "tb_ViewSplit.png")
Me.imgMenu.Images.SetKeyName(18, "tb_Design.png")
Me.imgMenu.Images.SetKeyName(19, "tb_Word.png")
Me.imgMenu.Images.SetKeyName(20, "tb_Export.png")
Me.imgMenu.Images.SetKeyName(21, "tb_import.png")
Me.imgMenu.Images.SetKeyName(22, "tb_New.png")
Me.imgMenu.Images.SetKeyName(23, "tb_TagMode.png")
Me.imgMenu.Images.SetKeyName(24, "tb_Refresh.png")
Me.imgMenu.Images.SetKeyName(25, "tb_List.png")
Me.imgMenu.Images.SetKeyName(26, "tb_Pivot.png")
Me.imgMenu.Images.SetKeyName(27, "tb_paintbrush.png")
Me.imgMenu.Images.SetKeyName(28, "tb_DataForm.png")
Me.imgMenu.Images.SetKeyName(29, "tb_Query16.png")
Me.imgMenu.Images.SetKeyName(30, "tb_help.png")
Me.imgMenu.Images.SetKeyName(31, "tb_Duplicate.png")
Me.imgMenu.Images.SetKeyName(32, "tb_Delete.png")
Me.imgMenu.Images.SetKeyName(33, "tb_Collpase.png")
Me.imgMenu.Images.SetKeyName(34, "tb_Expand.png")
Me.imgMenu.Images.SetKeyName(35, "tb_OpenParent.png")
Me.imgMenu.Images.SetKeyName(36, "tb_Find.png")
Me.imgMenu.Images.SetKeyName(37, "tb_Headers.png")
Me.imgMenu.Images.SetKeyName(38, "tb_math.png")
Me.imgMenu.Images.SetKeyName(39, "tb_sort_ascending.png")
Me.imgMenu.Images.SetKeyName(40, "tb_sort_descending.png")
Me.imgMenu.Images.SetKeyName(41, "button_close_blue.png")
Me.imgMenu.Images.SetKeyName(42, "button_close_gray.png")
Me.imgMenu.Images.SetKeyName(43, "tb_freeze.png")
Me.imgMenu.Images.SetKeyName(44, "tb_clear.png")
Me.imgMenu.Images.SetKeyName(45, "tb_Mapit.png")
Me.imgMenu.Images.SetKeyName(46, "Nav_Company.png")
Me.imgMenu.Images.SetKeyName(47, "Nav_Contact.png")
Me.imgMenu.Images.SetKeyName(48, "Nav_group.png")
Me.imgMenu.Images.SetKeyName(49, "Nav_Opportunity.png")
Me.imgMenu.Images.SetKeyName(50, "tb_Group_OFF.png")
Me.imgMenu.Images.SetKeyName(51, "tb_Find_OFF.png")
Me.imgMenu.Images.SetKeyName(52, "tb_TagMode_OFF.png")
Me.imgMenu.Images.SetKeyName(53, "tb_Query16_OFF.png")
Me.imgMenu.Images.SetKeyName(54, "tb_Chart_OFF.png")
Me.imgMenu.Images.SetKeyName(55, "tb_Pivot_OFF.png")
Me.imgMenu.Images.SetKeyName(56, "tb_Attach.png")
Me.LeftRebar1.CommandManager = Me.UiCommandManager1
Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
Me.LeftRebar1.Name = "LeftRebar1"
Me.LeftRebar1.Size = New System.Drawing.Size(0, 632)
Me.RightRebar1.CommandManager = Me.UiCommandManager1
Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
Me.RightRebar1.Location = New System.Drawing.Point(1130, 28)
Me.RightRebar1.Name = "RightRebar1"
Me.RightRebar1.Size = New System.Drawing.Size(0, 632)
Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uiToolbarV5, Me.uiToolbarACT})
Me.TopRebar1.CommandManager = Me.UiCommandManager1
Me.TopRebar1.Controls.Add(Me.uiToolbarV5)
Me.TopRebar1.Controls.Add(Me.uiToolbarACT)
Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
Me.TopRebar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
Me.TopRebar1.Name = "TopRebar1"
Me.TopRebar1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
Me.TopRebar1.Size = New System.Drawing.Size(1130, 56)
Me.Separator68.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator68.Key = "Separator"
Me.Separator68.Name = "Separator68"
Me.mnuSelectorRefresh5.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh5.Name = "mnuSelectorRefresh5"
Me.mnuSelectorRefresh6.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh6.Name = "mnuSelectorRefresh6"
Me.Separator53.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator53.Key = "Separator"
Me.Separator53.Name = "Separator53"
Me.Separator54.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator54.Key = "Separator"
Me.Separator54.Name = "Separator54"
Me.Separator55.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator55.Key = "Separator"
Me.Separator55.Name = "Separator55"
Me.oDSEntityItems.DataSetName = "oDSEntityItems"
Me.oDSEntityItems.Locale = New System.Globalization.CultureInfo("en-US")
Me.oDSEntityItems.Tables.AddRange(New System.Data.DataTable() {Me.EntityItems, Me.ChildItems})
Me.EntityItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
Me.EntityItems.TableName = "EntityItems"
Me.DataColumn1.ColumnName = "ID"
Me.DataColumn1.DataType = GetType(System.Guid)
Me.DataColumn2.ColumnName = "RecordManagerID"
Me.DataColumn2.DataType = GetType(System.Guid)
Me.DataColumn3.ColumnName = "ACTSubEntityItem"
Me.DataColumn3.DataType = GetType(Object)
Me.ChildItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn4})
Me.ChildItems.TableName = "ChildItems"
Me.DataColumn4.ColumnName = "ChildID"
Me.mnuSelectAll2.Key = "mnuSelectAll"
Me.mnuSelectAll2.Name = "mnuSelectAll2"
Me.mnuSelectNone2.Key = "mnuSelectNone"
Me.mnuSelectNone2.Name = "mnuSelectNone2"
Me.Separator26.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator26.Key = "Separator"
Me.Separator26.Name = "Separator26"
Me.Separator27.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
Me.Separator27.Key = "Separator"
Me.Separator27.Name = "Separator27"
Me.mnuSelectorRefresh2.Key = "mnuSelectorRefresh"
Me.mnuSelectorRefresh2.Name = "mnuSelectorRefresh2"
Me.uiPanelTagMode.BackColor = System.Drawing.SystemColors.Info
Me.uiPanelTagMode.Controls.Add(Me.Panel11)
Me.uiPanelTagMode.Controls.Add(Me.uiBtnTagLookupAll)
Me.uiPanelTagMode.Controls.Add(Me.Panel9)
Me.uiPanelTagMode.Controls.Add(Me.pnlCloseTag)
Me.uiPanelTagMode.Controls.Add(Me.uiBtnOmitSelected)
Me.uiPanelTagMode.Controls.Add(Me.uibtnUntagAll)
Me.uiPanelTagMode.Controls.Add(Me.uibtnLookupSelected)
Me.uiPanelTagMode.Controls.Add(Me.lblSelectedText)
Me.uiPanelTagMode.Controls.Add(Me.uiButtonTagAll)
Me.uiPanelTagMode.Dock = System.Windows.Forms.DockStyle.Top
Me.uiPanelTagMode.Location = New System.Drawing.Point(0, 46)
Me.uiPanelTagMode.Name = "uiPanelTagMode"
Me.uiPanelTagMode.Size = New System.Drawing.Size(1112, 35)
Me.uiPanelTagMode.TabIndex = 19
Me.uiPanelTagMode.Visible = False
Me.Panel11.BackColor = System.Drawing.SystemColors.ControlLight
Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
Me.Panel11.Location = New System.Drawing.Point(35, 34)
Me.Panel11.Name = "Panel11"
Me.Panel11.Size = New System.Drawing.Size(1034, 1)
Me.Panel11.TabIndex = 12
Me.uiBtnTagLookupAll.Location = New System.Drawing.Point(442, 8)
Me.uiBtnTagLookupAll.Name = "uiBtnTagLookupAll"
Me.uiBtnTagLookupAll.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
Me.uiBtnTagLookupAll.Size = New System.Drawing.Size(115, 20)
Me.uiBtnTagLookupAll.TabIndex = 11
Me.uiBtnTagLookupAll.Text = "Lookup all"
Me.uiBtnTagLookupAll.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeCustom
Me.Panel9.BackColor = System.Drawing.Color.Transparent
Me.Panel9.Controls.Add(Me.Label2)
Me.Panel9.Controls.Add(Me.Panel7)
Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
Me.Panel9.Location = New System.Drawing.Point(0, 0)
Me.Panel9.Name = "Panel9"
Me.Panel9.Size = New System.Drawing.Size(35, 35)
Me.Panel9.TabIndex = 10
Me.Label2.ImageKey = "tb_TagMode.png"
Me.Label2.ImageList = Me.imgMenu
Me.Label2.Location = New System.Drawing.Point(10, 10)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(16, 16)
Me.Label2.TabIndex = 1
Me.Label2.Text = "         "
Me.Panel7.BackColor = System.Drawing.SystemColors.ControlLight
Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
Me.Panel7.Location = New System.Drawing.Point(0, 34)
Me.Panel7.Name = "Panel7"
Me.Panel7.Size = New System.Drawing.Size(35, 1)
Me.Panel7.TabIndex = 9
Me.pnlCloseTag.BackColor = System.Drawing.Color.Transparent
Me.pnlCloseTag.Controls.Add(Me.Panel12)
Me.pnlCloseTag.Controls.Add(Me.btnCloseTag)
Me.pnlCloseTag.Dock = System.Windows.Forms.DockStyle.Right
Me.pnlCloseTag.Location = New System.Drawing.Point(1069, 0)
Me.pnlCloseTag.Name = "pnlCloseTag"
Me.pnlCloseTag.Size = New System.Drawing.Size(43, 35)
Me.pnlCloseTag.TabIndex = 2
Me.Panel12.BackColor = System.Drawing.SystemColors.ControlLight
Me.Panel12.Dock = System.Windows.Forms.DockStyle.Bottom
Me.Panel12.Location = New System.Drawing.Point(0, 34)
Me.Panel12.Name = "Panel12"
Me.Panel12.Size = New System.Drawing.Size(43, 1)
Me.Panel12.TabIndex = 10
Me.btnCloseTag.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
Me.btnCloseTag.Appearance.Options.UseFont = True
Me.btnCloseTag.ImageIndex = 1
Me.btnCloseTag.Location = New System.Drawing.Point(10, 5)
Me.btnCloseTag.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
Me.btnCloseTag.LookAndFeel.UseDefaultLookAndFeel = False
Me.btnCloseTag.Name = "btnCloseTag"
Me.btnCloseTag.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
Me.btnCloseTag.ShowArrowButton = False
Me.btnCloseTag.Size = New System.Drawing.Size(24, 24)
Me.btnCloseTag.TabIndex = 4
Me.btnCloseTag.Text = "X"
Me.uiBtnOmitSelected.Location = New System.Drawing.Point(320, 8)
Me.uiBtnOmitSelected.Name = "uiBtnOmitSelected"
Me.uiBtnOmitSelected.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
Me.uiBtnOmitSelected.Size = New System.Drawing.Size(115, 20)
Me.uiBtnOmitSelected.TabIndex = 4
Me.uiBtnOmitSelected.Text = "Omit Selected"
Me.uiBtnOmitSelected.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeCustom
Me.uibtnUntagAll.Location = New System.Drawing.Point(115, 8)
Me.uibtnUntagAll.Name = "uibtnUntagAll"
Me.uibtnUntagAll.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
Me.uibtnUntagAll.Size = New System.Drawing.Size(64, 20)
Me.uibtnUntagAll.TabIndex = 2
Me.uibtnUntagAll.Text = "Untag All"
Me.uibtnUntagAll.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeCustom
Me.uibtnLookupSelected.Location = New System.Drawing.Point(199, 8)
Me.uibtnLookupSelected.Name = "uibtnLookupSelected"
Me.uibtnLookupSelected.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
Me.uibtnLookupSelected.Size = New System.Drawing.Size(115, 20)
Me.uibtnLookupSelected.TabIndex = 3
Me.uibtnLookupSelected.Text = "Lookup Selected"
Me.uibtnLookupSelected.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeCustom
Me.lblSelectedText.Location = New System.Drawing.Point(593, 10)
Me.lblSelectedText.Name = "lblSelectedText"
Me.lblSelectedText.Size = New System.Drawing.Size(200, 16)
Me.lblSelectedText.TabIndex = 7
Me.lblSelectedText.Text = "Label2"
Me.uiButtonTagAll.Location = New System.Drawing.Point(43, 8)
Me.uiButtonTagAll.Name = "uiButtonTagAll"
Me.uiButtonTagAll.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
Me.uiButtonTagAll.Size = New System.Drawing.Size(64, 20)
Me.uiButtonTagAll.TabIndex = 1
Me.uiButtonTagAll.Text = "Tag All"
Me.uiButtonTagAll.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeCustom
Me.UIPanelManager1.ContainerControl = Me
Me.UIPanelManager1.DefaultPanelSettings.BorderCaption = False
Me.UIPanelManager1.DefaultPanelSettings.BorderPanelColor = System.Drawing.Color.LightGray
Me.UIPanelManager1.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.MaximizeToTheWholeSpace
Me.UIPanelManager1.DefaultPanelSettings.CloseButtonVisible = False
Me.UIPanelManager1.ImageList = Me.ImgPanels
Me.UIPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
Me.UIPanelManager1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
Me.UIPanelManager1.PanelPadding.Bottom = 0
Me.UIPanelManager1.PanelPadding.Left = 0
Me.UIPanelManager1.PanelPadding.Right = 0
Me.UIPanelManager1.PanelPadding.Top = 0
Me.UIPanelManager1.TabbedMdiSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
Me.UIPanelManager1.TabStripFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
Me.UIPanelManager1.TabStripFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
Me.UIPanelManager1.UseCompatibleTextRendering = True
Me.UIPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
Me.UiPanelGroup2.Id = New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e")
Me.uiPanelDates.Id = New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelDates)
Me.uiPanelUsers.Id = New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelUsers)
Me.uiPanelCustom1.Id = New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelCustom1)
Me.uiPanelCustom2.Id = New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelCustom2)
Me.uiPanelQuery.Id = New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelQuery)
Me.uiPanelColorRules.Id = New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4")
Me.UiPanelGroup2.Panels.Add(Me.uiPanelColorRules)
Me.UIPanelManager1.Panels.Add(Me.UiPanelGroup2)
Me.UiPanelGroup1.Id = New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398")
Me.uiPanelPivot.Id = New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b")
Me.UiPanelGroup1.Panels.Add(Me.uiPanelPivot)
Me.uiPanelChart.Id = New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a")
Me.UiPanelGroup1.Panels.Add(Me.uiPanelChart)
Me.UIPanelManager1.Panels.Add(Me.UiPanelGroup1)
Me.UIPanelManager1.BeginPanelInfo()
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Top, False, New System.Drawing.Size(1114, 148), True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 197, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 198, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 195, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 196, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 196, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 198, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Bottom, False, New System.Drawing.Size(1114, 200), True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("500f5409-9649-48c3-a902-95f13efa84ba"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
End Sub
End Class
