Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart2()
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuRefresh, Me.mnuPrint, Me.mnuExport, Me.mnuImport, Me.mnuHelp, Me.mnuExpandCollapse, Me.mnuExpand, Me.mnuCollapse, Me.mnuExport2Excel, Me.mnuResetPanels, Me.mnuActivitySchedule, Me.mnuActivityScheduleSeries, Me.mnuActivityScheduleSmartTask, Me.mnuActivityScheduleCall, Me.mnuActivityScheduleMeeting, Me.mnuActivityScheduleTodo, Me.mnuActivityScheduleOther, Me.mnuActivityReschedule, Me.mnuActivityViewDetails, Me.mnuEraseMultiple, Me.mnuEditMode, Me.mnuTagMode, Me.mnuViewCardStyle, Me.mnuViewToolbar, Me.mnuViewFilterPanel, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectMultiple, Me.mnuSelectorRefresh, Me.mnuChange, Me.mnuChangePriority, Me.mnuChangeType, Me.mnuChangeRegarding, Me.mnuSort, Me.mnuSortMultiple, Me.mnuSortDescending, Me.mnuSortAscending, Me.mnuColumns, Me.mnuColumnsBestFit, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuColumnsAddNew, Me.mnuColumnsDuplicate, Me.mnuDockedReset, Me.mnuEntity, Me.mnuEntityNew, Me.mnuEntityEdit, Me.mnuEntitySave, Me.mnuEntityDelete, Me.mnuEntityDuplicate, Me.mnuEntityChangeValues, Me.mnuEntityClear, Me.mnuEntityReassign, Me.mnuEntityReschedule, Me.mnuEntityDuplicatewithPattern, Me.mnuSelectTeams, Me.mnuDocument, Me.mnuSelectDateField, Me.mnuQueryManage, Me.mnuQueryClear, Me.mnuQueryFilterRow, Me.mnuQuerySave, Me.mnuQueryCustomize, Me.mnuHelpInteractive, Me.mnuHelpForum, Me.mnuMoveUp, Me.mnuMoveDown, Me.mnuFind, Me.mnuAttachToParent, Me.mnuAttachTo, Me.mnuAttachToParentEntity, Me.mnuAttachToContact, Me.mnuAttachToGroups, Me.mnuAttachToCompanies, Me.mnuMarkSelected, Me.mnuMarkCompleted, Me.mnuFieldReplace, Me.mnuFieldSwap, Me.mnuFieldCopy, Me.mnuGoto, Me.mnuGoToContact, Me.mnuGoToContacts, Me.mnuGoToCompanies, Me.mnuGotoGroups, Me.mnuGotoOpportunities, Me.mnuOpenParent, Me.mnuMathFunctions, Me.mnuViewDetails, Me.mnuViewList, Me.mnuViewBoth, Me.mnuNavFirst, Me.mnuNavBack, Me.mnuNavNext, Me.mnuNavLast, Me.mnuNavPositiontext, Me.mnuAddContactsToCompany, Me.mnuAddContactsToGroup, Me.mnuDesignerToolbar, Me.mnuDesigner, Me.mnuDesignerColumns, Me.mnuDesignerColorize, Me.mnuDesignerStyle, Me.mnuDesignerChart, Me.mnuDesignerPivots, Me.mnuDesignerData, Me.mnuLayoutDropDown, Me.mnuGroup, Me.mnuFilter, Me.mnuHeaderDropDwon, Me.mnuHeaderFilter, Me.mnuHeaderTagMode, Me.mnuHeaderFind, Me.mnuHeaderGroupBy, Me.mnuHeaderPivot, Me.mnuHeaderChart, Me.mnuMapIt, Me.mnuAttachToParentActivity2, Me.mnuGotoNotAttached, Me.mnuGoToContactsNotAttached, Me.mnuGoToCompaniesNotAttached, Me.mnuGotoGroupsNotAttached, Me.mnuGotoOpportunitiesNotAttached, Me.mnuOmitSelected, Me.mnuLookupSelected, Me.mnu_attach, Me.mnuMarkManager, Me.mnuACT_DateRange, Me.mnuACT_RecordManager, Me.mnuACT_PickList1, Me.mnuACT_PickList2, Me.lblDates})
        Me.UiCommandManager1.CommandsStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuGeneric, Me.ContextMenuColumns, Me.ContextMenuPanelUsersTeams, Me.ContextMenuPanelDates, Me.ContextMenuPanelGeneric, Me.ContextMenuPanelCustom1, Me.ContextMenuPanelCustom2, Me.ContextMenuACTContacts, Me.ContextMenuACTCompanies, Me.ContextMenuACTGroups, Me.ContextMenuACTOpportunities, Me.ContextMenuACTActivity, Me.ContextMenuPicklist})
        CType(Me.UiCommandManager1.EditContextMenu, Janus.Windows.UI.CommandBars.UIContextMenu).Key = ""
        Me.UiCommandManager1.Id = New System.Guid("fe59696a-1587-4507-ac3f-815b9294f84f")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = CType(4, Janus.Windows.UI.OfficeColorScheme)
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = CType(7, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 660)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(1130, 0)
        '
        'uiToolbarV5
        '
        Me.uiToolbarV5.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiToolbarV5.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiToolbarV5.CommandManager = Me.UiCommandManager1
        Me.uiToolbarV5.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuViewDetails1, Me.mnuViewBoth1, Me.mnuViewList1, Me.Separator12, Me.mnuNavFirst1, Me.mnuNavBack1, Me.mnuNavPositiontext1, Me.mnuNavNext1, Me.mnuNavLast1, Me.Separator9, Me.mnuEntityNew5, Me.mnuEntityEditToolbar, Me.mnuEntitySave1, Me.mnu_attach1, Me.Separator31, Me.mnuDocuments2, Me.mnuExport1, Me.mnuImport1, Me.mnuPrint1, Me.Separator6, Me.mnuLayoutDropDown1, Me.Separator33, Me.mnuDesignerColumns2, Me.mnuHeader1, Me.mnuDesignerToolbar1, Me.mnuHelp1})
        Me.uiToolbarV5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiToolbarV5.FullRow = True
        Me.uiToolbarV5.Key = "uiToolbarV5"
        Me.uiToolbarV5.Location = New System.Drawing.Point(0, 0)
        Me.uiToolbarV5.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarV5.Name = "uiToolbarV5"
        Me.uiToolbarV5.RowIndex = 0
        Me.uiToolbarV5.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarV5.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarV5.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarV5.Size = New System.Drawing.Size(1130, 28)
        Me.uiToolbarV5.Text = "View Toolbar"
        Me.uiToolbarV5.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuViewDetails1
        '
        Me.mnuViewDetails1.Key = "mnuViewDetails"
        Me.mnuViewDetails1.Name = "mnuViewDetails1"
        '
        'mnuViewBoth1
        '
        Me.mnuViewBoth1.Key = "mnuViewBoth"
        Me.mnuViewBoth1.Name = "mnuViewBoth1"
        '
        'mnuViewList1
        '
        Me.mnuViewList1.Key = "mnuViewList"
        Me.mnuViewList1.Name = "mnuViewList1"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuNavFirst1
        '
        Me.mnuNavFirst1.Key = "mnuNavFirst"
        Me.mnuNavFirst1.Name = "mnuNavFirst1"
        '
        'mnuNavBack1
        '
        Me.mnuNavBack1.Key = "mnuNavBack"
        Me.mnuNavBack1.Name = "mnuNavBack1"
        '
        'mnuNavPositiontext1
        '
        Me.mnuNavPositiontext1.Key = "mnuNavPositiontext"
        Me.mnuNavPositiontext1.Name = "mnuNavPositiontext1"
        Me.mnuNavPositiontext1.Size = New System.Drawing.Size(80, 20)
        Me.mnuNavPositiontext1.Text = "     of   "
        '
        'mnuNavNext1
        '
        Me.mnuNavNext1.Key = "mnuNavNext"
        Me.mnuNavNext1.Name = "mnuNavNext1"
        '
        'mnuNavLast1
        '
        Me.mnuNavLast1.Key = "mnuNavLast"
        Me.mnuNavLast1.Name = "mnuNavLast1"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'mnuEntityNew5
        '
        Me.mnuEntityNew5.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuEntityNew5.Key = "mnuEntityNew"
        Me.mnuEntityNew5.Name = "mnuEntityNew5"
        '
        'mnuEntityEditToolbar
        '
        Me.mnuEntityEditToolbar.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuEntityEditToolbar.Key = "mnuEntityEdit"
        Me.mnuEntityEditToolbar.Name = "mnuEntityEditToolbar"
        '
        'mnuEntitySave1
        '
        Me.mnuEntitySave1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuEntitySave1.Key = "mnuEntitySave"
        Me.mnuEntitySave1.Name = "mnuEntitySave1"
        '
        'mnu_attach1
        '
        Me.mnu_attach1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnu_attach1.Key = "mnu_attach"
        Me.mnu_attach1.Name = "mnu_attach1"
        '
        'Separator31
        '
        Me.Separator31.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator31.Key = "Separator"
        Me.Separator31.Name = "Separator31"
        '
        'mnuDocuments2
        '
        Me.mnuDocuments2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuDocuments2.Key = "mnuDocuments"
        Me.mnuDocuments2.Name = "mnuDocuments2"
        Me.mnuDocuments2.Text = "Documents"
        '
        'mnuExport1
        '
        Me.mnuExport1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuExport1.Key = "mnuExport"
        Me.mnuExport1.Name = "mnuExport1"
        '
        'mnuImport1
        '
        Me.mnuImport1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuImport1.Key = "mnuImport"
        Me.mnuImport1.Name = "mnuImport1"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        Me.Separator6.Visible = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'mnuLayoutDropDown1
        '
        Me.mnuLayoutDropDown1.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown1.Name = "mnuLayoutDropDown1"
        '
        'Separator33
        '
        Me.Separator33.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator33.Key = "Separator"
        Me.Separator33.Name = "Separator33"
        '
        'mnuDesignerColumns2
        '
        Me.mnuDesignerColumns2.Key = "mnuDesignerColumns"
        Me.mnuDesignerColumns2.Name = "mnuDesignerColumns2"
        Me.mnuDesignerColumns2.Text = "Columns"
        '
        'mnuHeader1
        '
        Me.mnuHeader1.DropDownButtonStyle = CType(2, Janus.Windows.UI.CommandBars.DropDownButtonStyle)
        Me.mnuHeader1.Key = "mnuHeaderDropDwon"
        Me.mnuHeader1.Name = "mnuHeader1"
        Me.mnuHeader1.Text = "Headers"
        '
        'mnuDesignerToolbar1
        '
        Me.mnuDesignerToolbar1.Key = "mnuDesignerToolbar"
        Me.mnuDesignerToolbar1.Name = "mnuDesignerToolbar1"
        '
        'mnuHelp1
        '
        Me.mnuHelp1.Key = "mnuHelp"
        Me.mnuHelp1.Name = "mnuHelp1"
        '
        'uiToolbarACT
        '
        Me.uiToolbarACT.CommandManager = Me.UiCommandManager1
        Me.uiToolbarACT.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.lblDates1, Me.mnuACT_DateRangeDropDown1, Me.Separator29, Me.mnuACT_PickList11, Me.mnuACT_PickList21, Me.Separator36, Me.mnuACT_RecordManager1})
        Me.uiToolbarACT.FullRow = True
        Me.uiToolbarACT.Key = "uiToolbarACT"
        Me.uiToolbarACT.Location = New System.Drawing.Point(0, 28)
        Me.uiToolbarACT.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarACT.Name = "uiToolbarACT"
        Me.uiToolbarACT.RowIndex = 1
        Me.uiToolbarACT.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarACT.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiToolbarACT.Size = New System.Drawing.Size(1130, 28)
        Me.uiToolbarACT.Text = "View Toolbar"
        Me.uiToolbarACT.VisualStyle = CType(2, Janus.Windows.UI.VisualStyle)
        '
        'lblDates1
        '
        Me.lblDates1.Key = "lblDates"
        Me.lblDates1.Name = "lblDates1"
        '
        'mnuACT_DateRangeDropDown1
        '
        Me.mnuACT_DateRangeDropDown1.Key = "mnuACT_DateRange"
        Me.mnuACT_DateRangeDropDown1.Name = "mnuACT_DateRangeDropDown1"
        Me.mnuACT_DateRangeDropDown1.Size = New System.Drawing.Size(150, 0)
        Me.mnuACT_DateRangeDropDown1.TextAlignment = CType(5, Janus.Windows.UI.CommandBars.ContentAlignment)
        '
        'Separator29
        '
        Me.Separator29.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator29.Key = "Separator"
        Me.Separator29.Name = "Separator29"
        '
        'mnuACT_PickList11
        '
        Me.mnuACT_PickList11.Key = "mnuACT_PickList1"
        Me.mnuACT_PickList11.Name = "mnuACT_PickList11"
        '
        'mnuACT_PickList21
        '
        Me.mnuACT_PickList21.Key = "mnuACT_PickList2"
        Me.mnuACT_PickList21.Name = "mnuACT_PickList21"
        '
        'Separator36
        '
        Me.Separator36.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator36.Key = "Separator"
        Me.Separator36.Name = "Separator36"
        '
        'mnuACT_RecordManager1
        '
        Me.mnuACT_RecordManager1.Key = "mnuACT_RecordManager"
        Me.mnuACT_RecordManager1.Name = "mnuACT_RecordManager1"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.ImageKey = "tb_Refresh.png"
        Me.mnuRefresh.Key = "mnuRefresh"
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "Refresh"
        Me.mnuRefresh.ToolTipText = "Refresh"
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "tb_Print.png"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print List"
        '
        'mnuExport
        '
        Me.mnuExport.ImageKey = "tb_Export.png"
        Me.mnuExport.Key = "mnuExport"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export"
        Me.mnuExport.ToolTipText = "Export the list..."
        '
        'mnuImport
        '
        Me.mnuImport.ImageKey = "tb_import.png"
        Me.mnuImport.Key = "mnuImport"
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Text = "Import"
        Me.mnuImport.ToolTipText = "Import from another file..."
        '
        'mnuHelp
        '
        Me.mnuHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuHelpInteractive1, Me.mnuHelpForum1})
        Me.mnuHelp.ImageKey = "tb_help.png"
        Me.mnuHelp.Key = "mnuHelp"
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Help"
        Me.mnuHelp.ToolTipText = "Open Help"
        '
        'mnuHelpInteractive1
        '
        Me.mnuHelpInteractive1.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive1.Name = "mnuHelpInteractive1"
        Me.mnuHelpInteractive1.Text = "Open On-Line Help..."
        '
        'mnuHelpForum1
        '
        Me.mnuHelpForum1.Key = "mnuHelpForum"
        Me.mnuHelpForum1.Name = "mnuHelpForum1"
        '
        'mnuExpandCollapse
        '
        Me.mnuExpandCollapse.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPAND1, Me.COLLAPSE1})
        Me.mnuExpandCollapse.Key = "mnuExpandCollapse"
        Me.mnuExpandCollapse.Name = "mnuExpandCollapse"
        Me.mnuExpandCollapse.Text = "Expand / Collapse"
        Me.mnuExpandCollapse.ToolTipText = "Expand / Collapse Rows"
        '
        'EXPAND1
        '
        Me.EXPAND1.Key = "mnuExpand"
        Me.EXPAND1.Name = "EXPAND1"
        '
        'COLLAPSE1
        '
        Me.COLLAPSE1.Key = "mnuCollapse"
        Me.COLLAPSE1.Name = "COLLAPSE1"
        '
        'mnuExpand
        '
        Me.mnuExpand.ImageKey = "tb_Expand.png"
        Me.mnuExpand.Key = "mnuExpand"
        Me.mnuExpand.Name = "mnuExpand"
        Me.mnuExpand.Text = "Expand All"
        Me.mnuExpand.ToolTipText = "Expand All Groups"
        '
        'mnuCollapse
        '
        Me.mnuCollapse.ImageKey = "tb_Collpase.png"
        Me.mnuCollapse.Key = "mnuCollapse"
        Me.mnuCollapse.Name = "mnuCollapse"
        Me.mnuCollapse.Text = "Collapse All"
        Me.mnuCollapse.ToolTipText = "Collapse All Groups"
        '
        'mnuExport2Excel
        '
        Me.mnuExport2Excel.ImageKey = "tb_Export.png"
        Me.mnuExport2Excel.Key = "mnuExport2Excel"
        Me.mnuExport2Excel.Name = "mnuExport2Excel"
        Me.mnuExport2Excel.Text = "To Excel"
        Me.mnuExport2Excel.ToolTipText = "Export to Excel"
        '
        'mnuResetPanels
        '
        Me.mnuResetPanels.Key = "mnuResetPanels"
        Me.mnuResetPanels.Name = "mnuResetPanels"
        Me.mnuResetPanels.Text = "Reset Panels"
        Me.mnuResetPanels.ToolTipText = "Reset the Panels"
        '
        'mnuActivitySchedule
        '
        Me.mnuActivitySchedule.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_Schedule_Call1, Me.ACT_Schedule_Meeting1, Me.ACT_Schedule_todo1, Me.ACT_Schedule_other1})
        Me.mnuActivitySchedule.Key = "mnuActivitySchedule"
        Me.mnuActivitySchedule.Name = "mnuActivitySchedule"
        Me.mnuActivitySchedule.Text = "Schedule"
        Me.mnuActivitySchedule.ToolTipText = "Schedule"
        '
        'ACT_Schedule_Call1
        '
        Me.ACT_Schedule_Call1.Key = "mnuActivityScheduleCall"
        Me.ACT_Schedule_Call1.Name = "ACT_Schedule_Call1"
        '
        'ACT_Schedule_Meeting1
        '
        Me.ACT_Schedule_Meeting1.Key = "mnuActivityScheduleMeeting"
        Me.ACT_Schedule_Meeting1.Name = "ACT_Schedule_Meeting1"
        '
        'ACT_Schedule_todo1
        '
        Me.ACT_Schedule_todo1.Key = "mnuActivityScheduleTodo"
        Me.ACT_Schedule_todo1.Name = "ACT_Schedule_todo1"
        '
        'ACT_Schedule_other1
        '
        Me.ACT_Schedule_other1.Key = "mnuActivityScheduleOther"
        Me.ACT_Schedule_other1.Name = "ACT_Schedule_other1"
        '
        'mnuActivityScheduleSeries
        '
        Me.mnuActivityScheduleSeries.Key = "mnuActivityScheduleSeries"
        Me.mnuActivityScheduleSeries.Name = "mnuActivityScheduleSeries"
        Me.mnuActivityScheduleSeries.Text = "Series"
        Me.mnuActivityScheduleSeries.ToolTipText = "Schedule Series"
        '
        'mnuActivityScheduleSmartTask
        '
        Me.mnuActivityScheduleSmartTask.Key = "mnuActivityScheduleSmartTask"
        Me.mnuActivityScheduleSmartTask.Name = "mnuActivityScheduleSmartTask"
        Me.mnuActivityScheduleSmartTask.Text = "Smart Tasks"
        Me.mnuActivityScheduleSmartTask.ToolTipText = "Smart Tasks"
        '
        'mnuActivityScheduleCall
        '
        Me.mnuActivityScheduleCall.ImageKey = "Call.bmp"
        Me.mnuActivityScheduleCall.Key = "mnuActivityScheduleCall"
        Me.mnuActivityScheduleCall.Name = "mnuActivityScheduleCall"
        Me.mnuActivityScheduleCall.Text = "Call..."
        Me.mnuActivityScheduleCall.ToolTipText = "Schedule Call"
        '
        'mnuActivityScheduleMeeting
        '
        Me.mnuActivityScheduleMeeting.ImageKey = "Meeting.bmp"
        Me.mnuActivityScheduleMeeting.Key = "mnuActivityScheduleMeeting"
        Me.mnuActivityScheduleMeeting.Name = "mnuActivityScheduleMeeting"
        Me.mnuActivityScheduleMeeting.Text = "Meeting..."
        Me.mnuActivityScheduleMeeting.ToolTipText = "Schedule Meeting"
        '
        'mnuActivityScheduleTodo
        '
        Me.mnuActivityScheduleTodo.ImageKey = "ToDo.bmp"
        Me.mnuActivityScheduleTodo.Key = "mnuActivityScheduleTodo"
        Me.mnuActivityScheduleTodo.Name = "mnuActivityScheduleTodo"
        Me.mnuActivityScheduleTodo.Text = "To-Do..."
        Me.mnuActivityScheduleTodo.ToolTipText = "Schedule To-Do"
        '
        'mnuActivityScheduleOther
        '
        Me.mnuActivityScheduleOther.Key = "mnuActivityScheduleOther"
        Me.mnuActivityScheduleOther.Name = "mnuActivityScheduleOther"
        Me.mnuActivityScheduleOther.Text = "Other..."
        Me.mnuActivityScheduleOther.ToolTipText = "Schedule Other"
        '
        'mnuActivityReschedule
        '
        Me.mnuActivityReschedule.ImageKey = "Reschedule.bmp"
        Me.mnuActivityReschedule.Key = "mnuActivityReschedule"
        Me.mnuActivityReschedule.Name = "mnuActivityReschedule"
        Me.mnuActivityReschedule.Text = "Reschedule Activity..."
        Me.mnuActivityReschedule.ToolTipText = "Reschedule Activities"
        '
        'mnuActivityViewDetails
        '
        Me.mnuActivityViewDetails.Key = "mnuActivityViewDetails"
        Me.mnuActivityViewDetails.Name = "mnuActivityViewDetails"
        Me.mnuActivityViewDetails.Text = "View Details..."
        Me.mnuActivityViewDetails.ToolTipText = "View Activity Details"
        '
        'mnuEraseMultiple
        '
        Me.mnuEraseMultiple.Key = "mnuEraseMultiple"
        Me.mnuEraseMultiple.Name = "mnuEraseMultiple"
        Me.mnuEraseMultiple.Text = "Erase Multiple Activities"
        Me.mnuEraseMultiple.ToolTipText = "Erase Multiple Activities"
        '
        'mnuEditMode
        '
        Me.mnuEditMode.CommandType = CType(2, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuEditMode.ImageKey = "tb_Edit.png"
        Me.mnuEditMode.Key = "mnuEditMode"
        Me.mnuEditMode.Name = "mnuEditMode"
        Me.mnuEditMode.Text = "Edit Mode"
        Me.mnuEditMode.ToolTipText = "Activate edit mode"
        '
        'mnuTagMode
        '
        Me.mnuTagMode.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuTagMode.CommandType = CType(2, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuTagMode.ImageKey = "tb_TagMode.png"
        Me.mnuTagMode.Key = "mnuTagMode"
        Me.mnuTagMode.Name = "mnuTagMode"
        Me.mnuTagMode.Text = "Tag Mode"
        Me.mnuTagMode.ToolTipText = "Activate tag mode"
        '
        'mnuViewCardStyle
        '
        Me.mnuViewCardStyle.ImageKey = "CardStyle.bmp"
        Me.mnuViewCardStyle.Key = "mnuViewCardStyle"
        Me.mnuViewCardStyle.Name = "mnuViewCardStyle"
        Me.mnuViewCardStyle.Text = "Card Style"
        Me.mnuViewCardStyle.ToolTipText = "View as card style"
        '
        'mnuViewToolbar
        '
        Me.mnuViewToolbar.Key = "mnuViewToolbar"
        Me.mnuViewToolbar.Name = "mnuViewToolbar"
        Me.mnuViewToolbar.Text = "View Toolbar"
        Me.mnuViewToolbar.ToolTipText = "Show/Hide top toolbar"
        '
        'mnuViewFilterPanel
        '
        Me.mnuViewFilterPanel.Key = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Name = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Text = "Hide query panel"
        Me.mnuViewFilterPanel.ToolTipText = "Show/Hide query panel"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        Me.mnuSelectAll.ToolTipText = "Select all records"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        Me.mnuSelectNone.ToolTipText = "Deselect all records"
        '
        'mnuSelectMultiple
        '
        Me.mnuSelectMultiple.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Name = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Text = "Select Multiples..."
        Me.mnuSelectMultiple.ToolTipText = "Select Multiples"
        '
        'mnuSelectorRefresh
        '
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
        Me.mnuSelectorRefresh.ToolTipText = "Refresh the list"
        '
        'mnuChange
        '
        Me.mnuChange.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.MnuChangePriority1, Me.mnuChangeType1, Me.mnuChangeRegarding1})
        Me.mnuChange.Key = "mnuChange"
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.Text = "Change"
        Me.mnuChange.ToolTipText = "Change"
        '
        'MnuChangePriority1
        '
        Me.MnuChangePriority1.Key = "mnuChangePriority"
        Me.MnuChangePriority1.Name = "MnuChangePriority1"
        '
        'mnuChangeType1
        '
        Me.mnuChangeType1.Key = "mnuChangeType"
        Me.mnuChangeType1.Name = "mnuChangeType1"
        '
        'mnuChangeRegarding1
        '
        Me.mnuChangeRegarding1.Key = "mnuChangeRegarding"
        Me.mnuChangeRegarding1.Name = "mnuChangeRegarding1"
        '
        'mnuChangePriority
        '
        Me.mnuChangePriority.Key = "mnuChangePriority"
        Me.mnuChangePriority.Name = "mnuChangePriority"
        Me.mnuChangePriority.Text = "Priority..."
        Me.mnuChangePriority.ToolTipText = "Change priority field for selected record(s)"
        '
        'mnuChangeType
        '
        Me.mnuChangeType.Key = "mnuChangeType"
        Me.mnuChangeType.Name = "mnuChangeType"
        Me.mnuChangeType.Text = "Type..."
        Me.mnuChangeType.ToolTipText = "Change type field for selected record(s)"
        '
        'mnuChangeRegarding
        '
        Me.mnuChangeRegarding.Key = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Name = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Text = "Regarding..."
        Me.mnuChangeRegarding.ToolTipText = "Change regarding field for selected record(s)"
        '
        'mnuSort
        '
        Me.mnuSort.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortDescending2, Me.mnuSortAscending2, Me.Separator3, Me.mnuSortMultiple1})
        Me.mnuSort.Key = "mnuSort"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        Me.mnuSort.ToolTipText = "Open Sort"
        '
        'mnuSortDescending2
        '
        Me.mnuSortDescending2.Key = "mnuSortDescending"
        Me.mnuSortDescending2.Name = "mnuSortDescending2"
        '
        'mnuSortAscending2
        '
        Me.mnuSortAscending2.Key = "mnuSortAscending"
        Me.mnuSortAscending2.Name = "mnuSortAscending2"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuSortMultiple1
        '
        Me.mnuSortMultiple1.Key = "mnuSortMultiple"
        Me.mnuSortMultiple1.Name = "mnuSortMultiple1"
        '
        'mnuSortMultiple
        '
        Me.mnuSortMultiple.Key = "mnuSortMultiple"
        Me.mnuSortMultiple.Name = "mnuSortMultiple"
        Me.mnuSortMultiple.Text = "Sort..."
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.ImageKey = "tb_sort_descending.png"
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        Me.mnuSortDescending.ToolTipText = "Sort descending"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.ImageKey = "tb_sort_ascending.png"
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        Me.mnuSortAscending.ToolTipText = "Sort ascending"
        '
        'mnuColumns
        '
        Me.mnuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortMultiple3, Me.Separator11, Me.mnuColumnsBestFit2, Me.mnuColumnsAutoFit1})
        Me.mnuColumns.Key = "mnuColumns"
        Me.mnuColumns.Name = "mnuColumns"
        Me.mnuColumns.Text = "Column Options"
        '
        'mnuSortMultiple3
        '
        Me.mnuSortMultiple3.Key = "mnuSortMultiple"
        Me.mnuSortMultiple3.Name = "mnuSortMultiple3"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'mnuColumnsBestFit2
        '
        Me.mnuColumnsBestFit2.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit2.Name = "mnuColumnsBestFit2"
        '
        'mnuColumnsAutoFit1
        '
        Me.mnuColumnsAutoFit1.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit1.Name = "mnuColumnsAutoFit1"
        '
        'mnuColumnsBestFit
        '
        Me.mnuColumnsBestFit.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Name = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Text = "Adjust column widths for best fit"
        Me.mnuColumnsBestFit.ToolTipText = "Adjust column widths for best fit"
        '
        'mnuColumnsBestFitAll
        '
        Me.mnuColumnsBestFitAll.ImageKey = "BestFitAll.bmp"
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Adjust column widths for best fit"
        Me.mnuColumnsBestFitAll.ToolTipText = "Adjust column widths for best fit"
        '
        'mnuColumnsAutoFit
        '
        Me.mnuColumnsAutoFit.ImageKey = "BestFitNoScroll.bmp"
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Allow horizontal scrolling"
        Me.mnuColumnsAutoFit.ToolTipText = "Allow horizontal scrolling at the bottom of the list"
        '
        'mnuColumnsFrozen
        '
        Me.mnuColumnsFrozen.ImageKey = "tb_freeze.png"
        Me.mnuColumnsFrozen.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Name = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Text = "Freeze Column to the right"
        Me.mnuColumnsFrozen.ToolTipText = "Freeze column to the left"
        '
        'mnuColumnEditDetails
        '
        Me.mnuColumnEditDetails.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Name = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Text = "Edit Column..."
        Me.mnuColumnEditDetails.ToolTipText = "Edit current column"
        '
        'mnuColumnsAddNew
        '
        Me.mnuColumnsAddNew.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Name = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Text = "Add Column..."
        Me.mnuColumnsAddNew.ToolTipText = "Add a new column"
        '
        'mnuColumnsDuplicate
        '
        Me.mnuColumnsDuplicate.Key = "mnuColumnsDuplicate"
        Me.mnuColumnsDuplicate.Name = "mnuColumnsDuplicate"
        Me.mnuColumnsDuplicate.Text = "Duplicate Column..."
        Me.mnuColumnsDuplicate.ToolTipText = "Duplicate current column"
        '
        'mnuDockedReset
        '
        Me.mnuDockedReset.Key = "mnuDockedReset"
        Me.mnuDockedReset.Name = "mnuDockedReset"
        Me.mnuDockedReset.Text = "Reset Panels"
        Me.mnuDockedReset.ToolTipText = "Reset all panels"
        '
        'mnuEntity
        '
        Me.mnuEntity.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew1, Me.mnuEntityEdit1, Me.mnuEntityDuplicate1, Me.Separator7, Me.mnuEntityDelete1})
        Me.mnuEntity.ImageKey = "new.bmp"
        Me.mnuEntity.Key = "mnuEntity"
        Me.mnuEntity.Name = "mnuEntity"
        Me.mnuEntity.Text = "Enitity"
        Me.mnuEntity.ToolTipText = "Entity"
        '
        'mnuEntityNew1
        '
        Me.mnuEntityNew1.Key = "mnuEntityNew"
        Me.mnuEntityNew1.Name = "mnuEntityNew1"
        '
        'mnuEntityEdit1
        '
        Me.mnuEntityEdit1.Key = "mnuEntityEdit"
        Me.mnuEntityEdit1.Name = "mnuEntityEdit1"
        '
        'mnuEntityDuplicate1
        '
        Me.mnuEntityDuplicate1.Key = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate1.Name = "mnuEntityDuplicate1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuEntityDelete1
        '
        Me.mnuEntityDelete1.Key = "mnuEntityDelete"
        Me.mnuEntityDelete1.Name = "mnuEntityDelete1"
        '
        'mnuEntityNew
        '
        Me.mnuEntityNew.ImageKey = "tb_New.png"
        Me.mnuEntityNew.Key = "mnuEntityNew"
        Me.mnuEntityNew.Name = "mnuEntityNew"
        Me.mnuEntityNew.Text = "New"
        Me.mnuEntityNew.ToolTipText = "Create a new record"
        '
        'mnuEntityEdit
        '
        Me.mnuEntityEdit.ImageKey = "tb_Edit.png"
        Me.mnuEntityEdit.Key = "mnuEntityEdit"
        Me.mnuEntityEdit.Name = "mnuEntityEdit"
        Me.mnuEntityEdit.Text = "Edit"
        Me.mnuEntityEdit.ToolTipText = "Edit selected record"
        '
        'mnuEntitySave
        '
        Me.mnuEntitySave.ImageKey = "tb_Save.png"
        Me.mnuEntitySave.Key = "mnuEntitySave"
        Me.mnuEntitySave.Name = "mnuEntitySave"
        Me.mnuEntitySave.Text = "Save"
        Me.mnuEntitySave.ToolTipText = "Save current record"
        '
        'mnuEntityDelete
        '
        Me.mnuEntityDelete.ImageKey = "tb_Delete.png"
        Me.mnuEntityDelete.Key = "mnuEntityDelete"
        Me.mnuEntityDelete.Name = "mnuEntityDelete"
        Me.mnuEntityDelete.Text = "Delete"
        Me.mnuEntityDelete.ToolTipText = "Delete selected record(s)"
        '
        'mnuEntityDuplicate
        '
        Me.mnuEntityDuplicate.ImageKey = "tb_Duplicate.png"
        Me.mnuEntityDuplicate.Key = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate.Name = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate.Text = "Duplicate"
        Me.mnuEntityDuplicate.ToolTipText = "Duplicate selected row"
        '
        'mnuEntityChangeValues
        '
        Me.mnuEntityChangeValues.Key = "mnuEntityChangeValues"
        Me.mnuEntityChangeValues.Name = "mnuEntityChangeValues"
        Me.mnuEntityChangeValues.Text = "Change Values..."
        '
        'mnuEntityClear
        '
        Me.mnuEntityClear.ImageKey = "tb_clear.png"
        Me.mnuEntityClear.Key = "mnuEntityClear"
        Me.mnuEntityClear.Name = "mnuEntityClear"
        Me.mnuEntityClear.Text = "Clear"
        '
        'mnuEntityReassign
        '
        Me.mnuEntityReassign.Key = "mnuEntityReassign"
        Me.mnuEntityReassign.Name = "mnuEntityReassign"
        Me.mnuEntityReassign.Text = "Reassign..."
        '
        'mnuEntityReschedule
        '
        Me.mnuEntityReschedule.Key = "mnuEntityReschedule"
        Me.mnuEntityReschedule.Name = "mnuEntityReschedule"
        Me.mnuEntityReschedule.Text = "Reschedule..."
        '
        'mnuEntityDuplicatewithPattern
        '
        Me.mnuEntityDuplicatewithPattern.Key = "mnuEntityDuplicatewithPattern"
        Me.mnuEntityDuplicatewithPattern.Name = "mnuEntityDuplicatewithPattern"
        Me.mnuEntityDuplicatewithPattern.Text = "Duplicate with options..."
        Me.mnuEntityDuplicatewithPattern.ToolTipText = "Duplicate row with options"
        '
        'mnuSelectTeams
        '
        Me.mnuSelectTeams.ImageKey = "ReAssign.bmp"
        Me.mnuSelectTeams.Key = "mnuSelectTeams"
        Me.mnuSelectTeams.Name = "mnuSelectTeams"
        Me.mnuSelectTeams.Text = "Select Teams"
        Me.mnuSelectTeams.ToolTipText = "Select teams"
        '
        'mnuDocument
        '
        Me.mnuDocument.ImageKey = "tb_Word.png"
        Me.mnuDocument.Key = "mnuDocuments"
        Me.mnuDocument.Name = "mnuDocument"
        Me.mnuDocument.Text = "Documents"
        Me.mnuDocument.ToolTipText = "Create documents"
        '
        'mnuSelectDateField
        '
        Me.mnuSelectDateField.Key = "mnuSelectDateField"
        Me.mnuSelectDateField.Name = "mnuSelectDateField"
        Me.mnuSelectDateField.Text = "Select Date Field"
        Me.mnuSelectDateField.ToolTipText = "Select Date Field"
        '
        'mnuQueryManage
        '
        Me.mnuQueryManage.Key = "mnuQueryManage"
        Me.mnuQueryManage.Name = "mnuQueryManage"
        Me.mnuQueryManage.Text = "Queries..."
        Me.mnuQueryManage.ToolTipText = "Manage queries"
        '
        'mnuQueryClear
        '
        Me.mnuQueryClear.Key = "mnuQueryClear"
        Me.mnuQueryClear.Name = "mnuQueryClear"
        Me.mnuQueryClear.Text = "Clear Query"
        Me.mnuQueryClear.ToolTipText = "Clear current query"
        '
        'mnuQueryFilterRow
        '
        Me.mnuQueryFilterRow.ImageIndex = 93
        Me.mnuQueryFilterRow.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Name = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Text = "Filter Row"
        Me.mnuQueryFilterRow.ToolTipText = "Filter Row"
        '
        'mnuQuerySave
        '
        Me.mnuQuerySave.ImageKey = "tb_Save.png"
        Me.mnuQuerySave.Key = "mnuQuerySave"
        Me.mnuQuerySave.Name = "mnuQuerySave"
        Me.mnuQuerySave.Text = "Save Query..."
        Me.mnuQuerySave.ToolTipText = "Save Query"
        '
        'mnuQueryCustomize
        '
        Me.mnuQueryCustomize.Key = "mnuQueryCustomize"
        Me.mnuQueryCustomize.Name = "mnuQueryCustomize"
        Me.mnuQueryCustomize.Text = "Customize Query..."
        Me.mnuQueryCustomize.ToolTipText = "Customize Query"
        '
        'mnuHelpInteractive
        '
        Me.mnuHelpInteractive.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Name = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Text = "Open On-Line Help"
        Me.mnuHelpInteractive.ToolTipText = "Open On-Line Help"
        '
        'mnuHelpForum
        '
        Me.mnuHelpForum.Key = "mnuHelpForum"
        Me.mnuHelpForum.Name = "mnuHelpForum"
        Me.mnuHelpForum.Text = "Open Community Forum..."
        Me.mnuHelpForum.ToolTipText = "Open Community Forum..."
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.ImageIndex = 127
        Me.mnuMoveUp.Key = "mnuMoveUp"
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.Text = "Up"
        Me.mnuMoveUp.ToolTipText = "Move up"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.ImageIndex = 128
        Me.mnuMoveDown.Key = "mnuMoveDown"
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.Text = "Down"
        Me.mnuMoveDown.ToolTipText = "Move down"
        '
        'mnuFind
        '
        Me.mnuFind.ImageKey = "Lookup.bmp"
        Me.mnuFind.Key = "mnuFind"
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.Text = "Find"
        Me.mnuFind.ToolTipText = "Find Record(s)"
        '
        'mnuAttachToParent
        '
        Me.mnuAttachToParent.Key = "mnuAttachToParent"
        Me.mnuAttachToParent.Name = "mnuAttachToParent"
        Me.mnuAttachToParent.Text = "Attach To Parent"
        Me.mnuAttachToParent.ToolTipText = "Attach selected record(s) to a parent"
        '
        'mnuAttachTo
        '
        Me.mnuAttachTo.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAttachToParent2, Me.Separator21, Me.mnuAttachToContact1, Me.mnuAttachToCompanies1, Me.mnuAttachToGroups1})
        Me.mnuAttachTo.Key = "mnuAttachTo"
        Me.mnuAttachTo.Name = "mnuAttachTo"
        Me.mnuAttachTo.Text = "Attach Selected To"
        Me.mnuAttachTo.ToolTipText = "Attach Selected To"
        '
        'mnuAttachToParent2
        '
        Me.mnuAttachToParent2.Key = "mnuAttachToParent"
        Me.mnuAttachToParent2.Name = "mnuAttachToParent2"
        '
        'Separator21
        '
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        '
        'mnuAttachToContact1
        '
        Me.mnuAttachToContact1.Key = "mnuAttachToContact"
        Me.mnuAttachToContact1.Name = "mnuAttachToContact1"
        '
        'mnuAttachToCompanies1
        '
        Me.mnuAttachToCompanies1.Key = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies1.Name = "mnuAttachToCompanies1"
        '
        'mnuAttachToGroups1
        '
        Me.mnuAttachToGroups1.Key = "mnuAttachToGroups"
        Me.mnuAttachToGroups1.Name = "mnuAttachToGroups1"
        '
        'mnuAttachToParentEntity
        '
        Me.mnuAttachToParentEntity.Key = "mnuAttachToParentEntity"
        Me.mnuAttachToParentEntity.Name = "mnuAttachToParentEntity"
        Me.mnuAttachToParentEntity.Text = "Custom Table..."
        Me.mnuAttachToParentEntity.ToolTipText = "Attach selected record(s) to a parent"
        '
        'mnuAttachToContact
        '
        Me.mnuAttachToContact.Key = "mnuAttachToContact"
        Me.mnuAttachToContact.Name = "mnuAttachToContact"
        Me.mnuAttachToContact.Text = "Contacts..."
        Me.mnuAttachToContact.ToolTipText = "Attach contactss to selected record(s)"
        '
        'mnuAttachToGroups
        '
        Me.mnuAttachToGroups.Key = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Name = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Text = "Groups..."
        Me.mnuAttachToGroups.ToolTipText = "Attach groups to selected record(s)"
        '
        'mnuAttachToCompanies
        '
        Me.mnuAttachToCompanies.Key = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Name = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Text = "Companies..."
        Me.mnuAttachToCompanies.ToolTipText = "Attach companies to selected record(s)"
        '
        'mnuMarkSelected
        '
        Me.mnuMarkSelected.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuMarkLogicalFieldsTRUE1, Me.mnuMarkManager1, Me.Separator41, Me.mnuFieldReplace1, Me.mnuFieldSwap1, Me.mnuFieldCopy1})
        Me.mnuMarkSelected.Key = "mnuMarkSelected"
        Me.mnuMarkSelected.Name = "mnuMarkSelected"
        Me.mnuMarkSelected.Text = "Mark Selected"
        Me.mnuMarkSelected.ToolTipText = "Mark record(s) selected"
        '
        'mnuMarkLogicalFieldsTRUE1
        '
        Me.mnuMarkLogicalFieldsTRUE1.Key = "mnuMarkCompleted"
        Me.mnuMarkLogicalFieldsTRUE1.Name = "mnuMarkLogicalFieldsTRUE1"
        '
        'mnuMarkManager1
        '
        Me.mnuMarkManager1.Key = "mnuMarkManager"
        Me.mnuMarkManager1.Name = "mnuMarkManager1"
        '
        'Separator41
        '
        Me.Separator41.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator41.Key = "Separator"
        Me.Separator41.Name = "Separator41"
        '
        'mnuFieldReplace1
        '
        Me.mnuFieldReplace1.Key = "mnuFieldReplace"
        Me.mnuFieldReplace1.Name = "mnuFieldReplace1"
        '
        'mnuFieldSwap1
        '
        Me.mnuFieldSwap1.Key = "mnuFieldSwap"
        Me.mnuFieldSwap1.Name = "mnuFieldSwap1"
        '
        'mnuFieldCopy1
        '
        Me.mnuFieldCopy1.Key = "mnuFieldCopy"
        Me.mnuFieldCopy1.Name = "mnuFieldCopy1"
        '
        'mnuMarkCompleted
        '
        Me.mnuMarkCompleted.Key = "mnuMarkCompleted"
        Me.mnuMarkCompleted.Name = "mnuMarkCompleted"
        Me.mnuMarkCompleted.Text = "Completed"
        Me.mnuMarkCompleted.ToolTipText = "Mark record(s) completed"
        '
        'mnuFieldReplace
        '
        Me.mnuFieldReplace.Key = "mnuFieldReplace"
        Me.mnuFieldReplace.Name = "mnuFieldReplace"
        Me.mnuFieldReplace.Text = "Replace Field..."
        Me.mnuFieldReplace.ToolTipText = "Replace one field with another field"
        '
        'mnuFieldSwap
        '
        Me.mnuFieldSwap.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuFieldSwap.Key = "mnuFieldSwap"
        Me.mnuFieldSwap.Name = "mnuFieldSwap"
        Me.mnuFieldSwap.Text = "Swap Field..."
        Me.mnuFieldSwap.ToolTipText = "Swap one field with another field"
        '
        'mnuFieldCopy
        '
        Me.mnuFieldCopy.Key = "mnuFieldCopy"
        Me.mnuFieldCopy.Name = "mnuFieldCopy"
        Me.mnuFieldCopy.Text = "Copy Field..."
        Me.mnuFieldCopy.ToolTipText = "Copy one field to another field"
        '
        'mnuGoto
        '
        Me.mnuGoto.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGoToContact2, Me.mnuGoToCompanies1, Me.mnuGotoGroups1, Me.mnuGotoOpportunities1, Me.Separator5, Me.mnuGotoNotAttached1})
        Me.mnuGoto.ImageKey = "tb_Find.png"
        Me.mnuGoto.Key = "mnuGoto"
        Me.mnuGoto.Name = "mnuGoto"
        Me.mnuGoto.Text = "Lookup"
        Me.mnuGoto.ToolTipText = "Lookup"
        '
        'mnuGoToContact2
        '
        Me.mnuGoToContact2.Key = "mnuGoToContacts"
        Me.mnuGoToContact2.Name = "mnuGoToContact2"
        '
        'mnuGoToCompanies1
        '
        Me.mnuGoToCompanies1.Key = "mnuGoToCompanies"
        Me.mnuGoToCompanies1.Name = "mnuGoToCompanies1"
        '
        'mnuGotoGroups1
        '
        Me.mnuGotoGroups1.Key = "mnuGotoGroups"
        Me.mnuGotoGroups1.Name = "mnuGotoGroups1"
        '
        'mnuGotoOpportunities1
        '
        Me.mnuGotoOpportunities1.Key = "mnuGotoOpportunities"
        Me.mnuGotoOpportunities1.Name = "mnuGotoOpportunities1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuGotoNotAttached1
        '
        Me.mnuGotoNotAttached1.Key = "mnuGotoNotAttached"
        Me.mnuGotoNotAttached1.Name = "mnuGotoNotAttached1"
        '
        'mnuGoToContact
        '
        Me.mnuGoToContact.ImageKey = "Nav_Contact.png"
        Me.mnuGoToContact.Key = "mnuGoToContact"
        Me.mnuGoToContact.Name = "mnuGoToContact"
        Me.mnuGoToContact.Text = "Go To Contact"
        '
        'mnuGoToContacts
        '
        Me.mnuGoToContacts.ImageKey = "Nav_Contact.png"
        Me.mnuGoToContacts.Key = "mnuGoToContacts"
        Me.mnuGoToContacts.Name = "mnuGoToContacts"
        Me.mnuGoToContacts.Text = "Go To Contact"
        Me.mnuGoToContacts.ToolTipText = "Go To Contact"
        '
        'mnuGoToCompanies
        '
        Me.mnuGoToCompanies.ImageKey = "Nav_Company.png"
        Me.mnuGoToCompanies.Key = "mnuGoToCompanies"
        Me.mnuGoToCompanies.Name = "mnuGoToCompanies"
        Me.mnuGoToCompanies.Text = "Go To Company"
        Me.mnuGoToCompanies.ToolTipText = "Go To Companies"
        '
        'mnuGotoGroups
        '
        Me.mnuGotoGroups.ImageKey = "Nav_group.png"
        Me.mnuGotoGroups.Key = "mnuGotoGroups"
        Me.mnuGotoGroups.Name = "mnuGotoGroups"
        Me.mnuGotoGroups.Text = "Go To Group"
        Me.mnuGotoGroups.ToolTipText = "Go To Groups"
        '
        'mnuGotoOpportunities
        '
        Me.mnuGotoOpportunities.ImageKey = "Nav_Opportunity.png"
        Me.mnuGotoOpportunities.Key = "mnuGotoOpportunities"
        Me.mnuGotoOpportunities.Name = "mnuGotoOpportunities"
        Me.mnuGotoOpportunities.Text = "Go To Opportunity"
        Me.mnuGotoOpportunities.ToolTipText = "Go To Opportunities"
        '
        'mnuOpenParent
        '
        Me.mnuOpenParent.ImageKey = "tb_OpenParent.png"
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "Open Parent"
        Me.mnuOpenParent.ToolTipText = "Open parent record"
        '
        'mnuMathFunctions
        '
        Me.mnuMathFunctions.ImageKey = "tb_math.png"
        Me.mnuMathFunctions.Key = "mnuMathFunctions"
        Me.mnuMathFunctions.Name = "mnuMathFunctions"
        Me.mnuMathFunctions.Text = "Math Functions..."
        Me.mnuMathFunctions.ToolTipText = "Open Math Functions"
        '
        'mnuViewDetails
        '
        Me.mnuViewDetails.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuViewDetails.CommandType = CType(2, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuViewDetails.ImageKey = "tb_ViewDetails.png"
        Me.mnuViewDetails.Key = "mnuViewDetails"
        Me.mnuViewDetails.Name = "mnuViewDetails"
        Me.mnuViewDetails.Text = "Details"
        Me.mnuViewDetails.ToolTipText = "Open details view"
        '
        'mnuViewList
        '
        Me.mnuViewList.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuViewList.CommandType = CType(2, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuViewList.ImageKey = "tb_ViewList.png"
        Me.mnuViewList.Key = "mnuViewList"
        Me.mnuViewList.Name = "mnuViewList"
        Me.mnuViewList.Text = "List"
        Me.mnuViewList.ToolTipText = "Open list view"
        '
        'mnuViewBoth
        '
        Me.mnuViewBoth.ImageKey = "tb_ViewSplit.png"
        Me.mnuViewBoth.Key = "mnuViewBoth"
        Me.mnuViewBoth.Name = "mnuViewBoth"
        Me.mnuViewBoth.Text = "Split"
        Me.mnuViewBoth.ToolTipText = "Open both views in a split screen"
        '
        'mnuNavFirst
        '
        Me.mnuNavFirst.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuNavFirst.ImageKey = "tb_MoveFirst.png"
        Me.mnuNavFirst.Key = "mnuNavFirst"
        Me.mnuNavFirst.Name = "mnuNavFirst"
        Me.mnuNavFirst.Text = "First"
        Me.mnuNavFirst.ToolTipText = "Navigate to the first record"
        '
        'mnuNavBack
        '
        Me.mnuNavBack.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuNavBack.ImageKey = "tb_MovePrevious.png"
        Me.mnuNavBack.Key = "mnuNavBack"
        Me.mnuNavBack.Name = "mnuNavBack"
        Me.mnuNavBack.Text = "Back"
        Me.mnuNavBack.ToolTipText = "Navigate to the previous record"
        '
        'mnuNavNext
        '
        Me.mnuNavNext.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuNavNext.ImageKey = "tb_MoveNext.png"
        Me.mnuNavNext.Key = "mnuNavNext"
        Me.mnuNavNext.Name = "mnuNavNext"
        Me.mnuNavNext.Text = "Next"
        Me.mnuNavNext.ToolTipText = "Navigate to the next record"
        '
        'mnuNavLast
        '
        Me.mnuNavLast.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuNavLast.ImageKey = "tb_MoveLast.png"
        Me.mnuNavLast.Key = "mnuNavLast"
        Me.mnuNavLast.Name = "mnuNavLast"
        Me.mnuNavLast.Text = "Last"
        Me.mnuNavLast.ToolTipText = "Navigate to the last record"
        '
        'mnuNavPositiontext
        '
        Me.mnuNavPositiontext.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuNavPositiontext.CommandType = CType(0, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuNavPositiontext.Key = "mnuNavPositiontext"
        Me.mnuNavPositiontext.Name = "mnuNavPositiontext"
        Me.mnuNavPositiontext.StateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuNavPositiontext.StateStyles.FormatStyle.FontBold = Janus.Windows.UI.TriState.[False]
        Me.mnuNavPositiontext.Text = "   of   "
        Me.mnuNavPositiontext.ToolTipText = "Record Position"
        '
        'mnuAddContactsToCompany
        '
        Me.mnuAddContactsToCompany.Key = "mnuAddContactsToCompany"
        Me.mnuAddContactsToCompany.Name = "mnuAddContactsToCompany"
        Me.mnuAddContactsToCompany.Text = "Add Contacts to Company..."
        Me.mnuAddContactsToCompany.ToolTipText = "Add Contacts to Company..."
        '
        'mnuAddContactsToGroup
        '
        Me.mnuAddContactsToGroup.Key = "mnuAddContactsToGroup"
        Me.mnuAddContactsToGroup.Name = "mnuAddContactsToGroup"
        Me.mnuAddContactsToGroup.Text = "Add Contacts to Groups..."
        Me.mnuAddContactsToGroup.ToolTipText = "Add Contacts to Groups..."
        '
        'mnuDesignerToolbar
        '
        Me.mnuDesignerToolbar.ImageKey = "tb_Design.png"
        Me.mnuDesignerToolbar.Key = "mnuDesignerToolbar"
        Me.mnuDesignerToolbar.Name = "mnuDesignerToolbar"
        Me.mnuDesignerToolbar.Text = "Options"
        Me.mnuDesignerToolbar.ToolTipText = "Open the Options"
        '
        'mnuDesigner
        '
        Me.mnuDesigner.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuDesignerColumns1, Me.mnuDesignerChart1, Me.mnuDesignerPivots1, Me.Separator1, Me.mnuDesignerColorize1, Me.mnuDesignerStyle1, Me.Separator2, Me.mnuDesignerData1})
        Me.mnuDesigner.ImageKey = "tb_Design.png"
        Me.mnuDesigner.Key = "mnuDesigner"
        Me.mnuDesigner.Name = "mnuDesigner"
        Me.mnuDesigner.Text = "Options"
        Me.mnuDesigner.ToolTipText = "Open the Options"
        '
        'mnuDesignerColumns1
        '
        Me.mnuDesignerColumns1.Key = "mnuDesignerColumns"
        Me.mnuDesignerColumns1.Name = "mnuDesignerColumns1"
        '
        'mnuDesignerChart1
        '
        Me.mnuDesignerChart1.Key = "mnuDesignerChart"
        Me.mnuDesignerChart1.Name = "mnuDesignerChart1"
        '
        'mnuDesignerPivots1
        '
        Me.mnuDesignerPivots1.Key = "mnuDesignerPivots"
        Me.mnuDesignerPivots1.Name = "mnuDesignerPivots1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuDesignerColorize1
        '
        Me.mnuDesignerColorize1.Key = "mnuDesignerColorize"
        Me.mnuDesignerColorize1.Name = "mnuDesignerColorize1"
        '
        'mnuDesignerStyle1
        '
        Me.mnuDesignerStyle1.Key = "mnuDesignerStyle"
        Me.mnuDesignerStyle1.Name = "mnuDesignerStyle1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuDesignerData1
        '
        Me.mnuDesignerData1.Key = "mnuDesignerData"
        Me.mnuDesignerData1.Name = "mnuDesignerData1"
        '
        'mnuDesignerColumns
        '
        Me.mnuDesignerColumns.ImageKey = "tb_Fields.png"
        Me.mnuDesignerColumns.Key = "mnuDesignerColumns"
        Me.mnuDesignerColumns.Name = "mnuDesignerColumns"
        Me.mnuDesignerColumns.Text = "Customize Columns..."
        Me.mnuDesignerColumns.ToolTipText = "Open the Columns Options"
        '
        'mnuDesignerColorize
        '
        Me.mnuDesignerColorize.ImageKey = "tb_paintbrush.png"
        Me.mnuDesignerColorize.Key = "mnuDesignerColorize"
        Me.mnuDesignerColorize.Name = "mnuDesignerColorize"
        Me.mnuDesignerColorize.Text = "Color Rules..."
        Me.mnuDesignerColorize.ToolTipText = "Open the Color Rules Options"
        '
        'mnuDesignerStyle
        '
        Me.mnuDesignerStyle.ImageKey = "tb_Style.png"
        Me.mnuDesignerStyle.Key = "mnuDesignerStyle"
        Me.mnuDesignerStyle.Name = "mnuDesignerStyle"
        Me.mnuDesignerStyle.Text = "Style..."
        Me.mnuDesignerStyle.ToolTipText = "Open the Style Options"
        '
        'mnuDesignerChart
        '
        Me.mnuDesignerChart.ImageKey = "tb_Chart.png"
        Me.mnuDesignerChart.Key = "mnuDesignerChart"
        Me.mnuDesignerChart.Name = "mnuDesignerChart"
        Me.mnuDesignerChart.Text = "Chart..."
        Me.mnuDesignerChart.ToolTipText = "Open the Chart Options"
        '
        'mnuDesignerPivots
        '
        Me.mnuDesignerPivots.ImageKey = "tb_Pivot.png"
        Me.mnuDesignerPivots.Key = "mnuDesignerPivots"
        Me.mnuDesignerPivots.Name = "mnuDesignerPivots"
        Me.mnuDesignerPivots.Text = "Pivots..."
        Me.mnuDesignerPivots.ToolTipText = "Open the Pivot Options"
        '
        'mnuDesignerData
        '
        Me.mnuDesignerData.ImageKey = "tb_DataForm.png"
        Me.mnuDesignerData.Key = "mnuDesignerData"
        Me.mnuDesignerData.Name = "mnuDesignerData"
        Me.mnuDesignerData.Text = "Data..."
        Me.mnuDesignerData.ToolTipText = "Open the Data Options"
        '
        'mnuLayoutDropDown
        '
        Me.mnuLayoutDropDown.CommandType = CType(3, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuLayoutDropDown.ControlWidth = 225
        Me.mnuLayoutDropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuLayoutDropDown.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Name = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Text = "List"
        Me.mnuLayoutDropDown.ToolTipText = "Select list layout"
        '
        'mnuGroup
        '
        Me.mnuGroup.ImageKey = "tb_Group.png"
        Me.mnuGroup.Key = "mnuGroup"
        Me.mnuGroup.Name = "mnuGroup"
        Me.mnuGroup.Text = "Grouping"
        Me.mnuGroup.ToolTipText = "Open Group By..."
        '
        'mnuFilter
        '
        Me.mnuFilter.ImageKey = "tb_Query16.png"
        Me.mnuFilter.Key = "mnuFilter"
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Text = "Query"
        Me.mnuFilter.ToolTipText = "Show/Hide Filter Panel"
        '
        'mnuHeaderDropDwon
        '
        Me.mnuHeaderDropDwon.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuHeaderPivot1, Me.mnuHeaderChart1, Me.Separator10, Me.mnuHeaderFilter1, Me.mnuHeaderTagMode1, Me.mnuHeaderSearch1, Me.mnuHeaderGroupBy1})
        Me.mnuHeaderDropDwon.DropDownButtonStyle = CType(1, Janus.Windows.UI.CommandBars.DropDownButtonStyle)
        Me.mnuHeaderDropDwon.ImageKey = "tb_Headers.png"
        Me.mnuHeaderDropDwon.Key = "mnuHeaderDropDwon"
        Me.mnuHeaderDropDwon.Name = "mnuHeaderDropDwon"
        Me.mnuHeaderDropDwon.Text = "Headers"
        '
        'mnuHeaderPivot1
        '
        Me.mnuHeaderPivot1.Key = "mnuHeaderPivot"
        Me.mnuHeaderPivot1.Name = "mnuHeaderPivot1"
        '
        'mnuHeaderChart1
        '
        Me.mnuHeaderChart1.Key = "mnuHeaderChart"
        Me.mnuHeaderChart1.Name = "mnuHeaderChart1"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuHeaderFilter1
        '
        Me.mnuHeaderFilter1.Key = "mnuHeaderFilter"
        Me.mnuHeaderFilter1.Name = "mnuHeaderFilter1"
        '
        'mnuHeaderTagMode1
        '
        Me.mnuHeaderTagMode1.Key = "mnuHeaderTagMode"
        Me.mnuHeaderTagMode1.Name = "mnuHeaderTagMode1"
        '
        'mnuHeaderSearch1
        '
        Me.mnuHeaderSearch1.Key = "mnuHeaderFind"
        Me.mnuHeaderSearch1.Name = "mnuHeaderSearch1"
        '
        'mnuHeaderGroupBy1
        '
        Me.mnuHeaderGroupBy1.Key = "mnuHeaderGroupBy"
        Me.mnuHeaderGroupBy1.Name = "mnuHeaderGroupBy1"
        '
        'mnuHeaderFilter
        '
        Me.mnuHeaderFilter.ImageKey = "tb_Query16.png"
        Me.mnuHeaderFilter.Key = "mnuHeaderFilter"
        Me.mnuHeaderFilter.Name = "mnuHeaderFilter"
        Me.mnuHeaderFilter.Text = "Filter"
        '
        'mnuHeaderTagMode
        '
        Me.mnuHeaderTagMode.ImageKey = "tb_TagMode.png"
        Me.mnuHeaderTagMode.Key = "mnuHeaderTagMode"
        Me.mnuHeaderTagMode.Name = "mnuHeaderTagMode"
        Me.mnuHeaderTagMode.Text = "Tag"
        '
        'mnuHeaderFind
        '
        Me.mnuHeaderFind.ImageKey = "tb_Find.png"
        Me.mnuHeaderFind.Key = "mnuHeaderFind"
        Me.mnuHeaderFind.Name = "mnuHeaderFind"
        Me.mnuHeaderFind.Text = "Find"
        '
        'mnuHeaderGroupBy
        '
        Me.mnuHeaderGroupBy.ImageKey = "tb_Group.png"
        Me.mnuHeaderGroupBy.Key = "mnuHeaderGroupBy"
        Me.mnuHeaderGroupBy.Name = "mnuHeaderGroupBy"
        Me.mnuHeaderGroupBy.Text = "Group"
        '
        'mnuHeaderPivot
        '
        Me.mnuHeaderPivot.ImageKey = "tb_Pivot.png"
        Me.mnuHeaderPivot.Key = "mnuHeaderPivot"
        Me.mnuHeaderPivot.Name = "mnuHeaderPivot"
        Me.mnuHeaderPivot.Text = "Pivot Table"
        '
        'mnuHeaderChart
        '
        Me.mnuHeaderChart.ImageKey = "tb_Chart.png"
        Me.mnuHeaderChart.Key = "mnuHeaderChart"
        Me.mnuHeaderChart.Name = "mnuHeaderChart"
        Me.mnuHeaderChart.Text = "Chart"
        '
        'mnuMapIt
        '
        Me.mnuMapIt.ImageKey = "tb_Mapit.png"
        Me.mnuMapIt.Key = "mnuMapIt"
        Me.mnuMapIt.Name = "mnuMapIt"
        Me.mnuMapIt.Text = "Map It"
        '
        'mnuAttachToParentActivity2
        '
        Me.mnuAttachToParentActivity2.Key = "mnuAttachToParentActivity"
        Me.mnuAttachToParentActivity2.Name = "mnuAttachToParentActivity2"
    End Sub

End Class
