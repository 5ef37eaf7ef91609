Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart4()
        Me.mnuAttachtoUnattach.Text = "Unattach..."
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "Open Project..."
        Me.mnuMakeUniqColumns.Key = "mnuMakeUniqColumns"
        Me.mnuMakeUniqColumns.Name = "mnuMakeUniqColumns"
        Me.mnuMakeUniqColumns.Text = "Display Side-by-Side"
        Me.mnuMakeSingleColumn.Key = "mnuMakeSingleColumn"
        Me.mnuMakeSingleColumn.Name = "mnuMakeSingleColumn"
        Me.mnuMakeSingleColumn.Text = "Display Single Column"
        Me.mnuActivityManager.Key = "mnuActivityManager"
        Me.mnuActivityManager.Name = "mnuActivityManager"
        Me.mnuActivityManager.Text = "Manage Resources..."
        Me.mnuNew.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNewActivity1})
        Me.mnuNew.ImageIndex = 0
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        Me.mnuNewActivity1.Key = "mnuNewActivity"
        Me.mnuNewActivity1.Name = "mnuNewActivity1"
        Me.mnuNewActivity.Key = "mnuNewActivity"
        Me.mnuNewActivity.Name = "mnuNewActivity"
        Me.mnuNewActivity.Text = "Activities..."
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuResourceSetBuilder.Key = "mnuResourceSetBuilder"
        Me.mnuResourceSetBuilder.Name = "mnuResourceSetBuilder"
        Me.mnuResourceSetBuilder.Text = "Manage Resource Sets..."
        Me.mnuViewMode.ImageKey = "TimeLine.bmp"
        Me.mnuViewMode.Key = "mnuViewMode"
        Me.mnuViewMode.Name = "mnuViewMode"
        Me.mnuViewMode.Text = "Timeline"
        Me.mnuOpenActivity.Key = "mnuOpenActivity"
        Me.mnuOpenActivity.Name = "mnuOpenActivity"
        Me.mnuOpenActivity.Text = "View Activity..."
        Me.mnuOpenStatus.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuOpenStatus.ImageIndex = 119
        Me.mnuOpenStatus.Key = "mnuOpenStatus"
        Me.mnuOpenStatus.Name = "mnuOpenStatus"
        Me.mnuOpenStatus.Text = "Open Invitation Status..."
        Me.mnuOpenSeries.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuOpenSeries.Key = "mnuOpenSeries"
        Me.mnuOpenSeries.Name = "mnuOpenSeries"
        Me.mnuOpenSeries.Text = "Open Activity Series..."
        Me.mnuHidePanels.Key = "mnuHidePanels"
        Me.mnuHidePanels.Name = "mnuHidePanels"
        Me.mnuHidePanels.Text = "Hide Panels"
        Me.mnuMapIt.ImageIndex = 117
        Me.mnuMapIt.Key = "mnuMapIt"
        Me.mnuMapIt.Name = "mnuMapIt"
        Me.mnuMapIt.Text = "Map It"
        Me.mnuSendEmails.Key = "mnuSendEmails"
        Me.mnuSendEmails.Name = "mnuSendEmails"
        Me.mnuSendEmails.Text = "Send Emails"
        Me.mnuManageTeams.Key = "mnuManageTeams"
        Me.mnuManageTeams.Name = "mnuManageTeams"
        Me.mnuManageTeams.Text = "Manage Teams..."
        Me.mnuUsersShowteams.Key = "mnuUsersShowteams"
        Me.mnuUsersShowteams.Name = "mnuUsersShowteams"
        Me.mnuUsersShowteams.Text = "Display Teams"
        Me.mnuSelectTeams.Key = "mnuSelectTeams"
        Me.mnuSelectTeams.Name = "mnuSelectTeams"
        Me.mnuSelectTeams.Text = "Select Teams"
        Me.mnuSelectResourceSet.Key = "mnuSelectResourceSet"
        Me.mnuSelectResourceSet.Name = "mnuSelectResourceSet"
        Me.mnuSelectResourceSet.Text = "Select Resource Set"
        Me.mnuACT_Schedule_Series.Key = "mnuACT_Schedule_Series"
        Me.mnuACT_Schedule_Series.Name = "mnuACT_Schedule_Series"
        Me.mnuACT_Schedule_Series.Text = "Activity Series"
        Me.mnuSetDayColor.ImageIndex = 57
        Me.mnuSetDayColor.Key = "mnuSetDayColor"
        Me.mnuSetDayColor.Name = "mnuSetDayColor"
        Me.mnuSetDayColor.Text = "Day Color"
        Me.UiContextMenuScheddule.CommandManager = Me.UiCommandManager1
        Me.UiContextMenuScheddule.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew2, Me.mnuColorCurrent1, Me.SeparatorAfterColor, Me.mnuOpenActivity1, Me.mnuSendEmails1, Me.mnuMapIt1, Me.Separator28, Me.mnuClear1, Me.mnuDelete4, Me.Separator36, Me.mnuAttachto1, Me.mnuOpenParent1, Me.mnuOpenSeries1, Me.mnuOpenStatus1, Me.Separator29, Me.ACT_Goto_contact1, Me.ACT_Create_lookup1, Me.Separator31, Me.mnuSetDayColor1, Me.RESETPANELS3})
        Me.UiContextMenuScheddule.Key = "ContextMenuSchedule"
        Me.mnuNew2.Key = "mnuNew"
        Me.mnuNew2.Name = "mnuNew2"
        Me.mnuColorCurrent1.ControlValue = System.Drawing.Color.Black
        Me.mnuColorCurrent1.Key = "mnuColorCurrent"
        Me.mnuColorCurrent1.Name = "mnuColorCurrent1"
        Me.SeparatorAfterColor.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.SeparatorAfterColor.Key = "SeparatorAfterColor"
        Me.SeparatorAfterColor.Name = "SeparatorAfterColor"
        Me.mnuOpenActivity1.Key = "mnuOpenActivity"
        Me.mnuOpenActivity1.Name = "mnuOpenActivity1"
        Me.mnuSendEmails1.Key = "mnuSendEmails"
        Me.mnuSendEmails1.Name = "mnuSendEmails1"
        Me.mnuMapIt1.Key = "mnuMapIt"
        Me.mnuMapIt1.Name = "mnuMapIt1"
        Me.Separator28.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator28.Key = "Separator"
        Me.Separator28.Name = "Separator28"
        Me.mnuClear1.Key = "mnuClear"
        Me.mnuClear1.Name = "mnuClear1"
        Me.mnuClear1.Text = "Clear Activity..."
        Me.mnuDelete4.Key = "mnuDelete"
        Me.mnuDelete4.Name = "mnuDelete4"
        Me.Separator36.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator36.Key = "Separator"
        Me.Separator36.Name = "Separator36"
        Me.mnuAttachto1.Key = "mnuAttachto"
        Me.mnuAttachto1.Name = "mnuAttachto1"
        Me.mnuOpenParent1.Key = "mnuOpenParent"
        Me.mnuOpenParent1.Name = "mnuOpenParent1"
        Me.mnuOpenSeries1.Key = "mnuOpenSeries"
        Me.mnuOpenSeries1.Name = "mnuOpenSeries1"
        Me.mnuOpenStatus1.Key = "mnuOpenStatus"
        Me.mnuOpenStatus1.Name = "mnuOpenStatus1"
        Me.Separator29.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator29.Key = "Separator"
        Me.Separator29.Name = "Separator29"
        Me.ACT_Goto_contact1.Key = "ACT_Goto_contact"
        Me.ACT_Goto_contact1.Name = "ACT_Goto_contact1"
        Me.ACT_Create_lookup1.Key = "ACT_Create_lookup"
        Me.ACT_Create_lookup1.Name = "ACT_Create_lookup1"
        Me.Separator31.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator31.Key = "Separator"
        Me.Separator31.Name = "Separator31"
        Me.mnuSetDayColor1.Key = "mnuSetDayColor"
        Me.mnuSetDayColor1.Name = "mnuSetDayColor1"
        Me.RESETPANELS3.Key = "RESETPANELS"
        Me.RESETPANELS3.Name = "RESETPANELS3"
        Me.ContextMenuFilterPanels.CommandManager = Me.UiCommandManager1
        Me.ContextMenuFilterPanels.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectTeam1, Me.mnuSelectResourceSet1, Me.mnuSelectNone1, Me.mnuSelectMultiple1, Me.Separator55, Me.mnuActivityManager1, Me.mnuResourceSetBuilder1, Me.mnuManageTeams1, Me.mnuUsersShowteams1, Me.Separator30, Me.mnuMakeSingleColumn1, Me.mnuMakeUniqColumns1, Me.Separator56, Me.mnuSelectorRefresh1})
        Me.ContextMenuFilterPanels.Key = "ContextMenuFilterPanels"
        Me.mnuSelectAll1.Key = "mnuSelectAll"
        Me.mnuSelectAll1.Name = "mnuSelectAll1"
        Me.mnuSelectTeam1.Key = "mnuSelectTeams"
        Me.mnuSelectTeam1.Name = "mnuSelectTeam1"
        Me.mnuSelectResourceSet1.Key = "mnuSelectResourceSet"
        Me.mnuSelectResourceSet1.Name = "mnuSelectResourceSet1"
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        Me.mnuSelectMultiple1.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple1.Name = "mnuSelectMultiple1"
        Me.Separator55.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator55.Key = "Separator"
        Me.Separator55.Name = "Separator55"
        Me.mnuActivityManager1.Key = "mnuActivityManager"
        Me.mnuActivityManager1.Name = "mnuActivityManager1"
        Me.mnuResourceSetBuilder1.Key = "mnuResourceSetBuilder"
        Me.mnuResourceSetBuilder1.Name = "mnuResourceSetBuilder1"
        Me.mnuManageTeams1.Key = "mnuManageTeams"
        Me.mnuManageTeams1.Name = "mnuManageTeams1"
        Me.mnuUsersShowteams1.Key = "mnuUsersShowteams"
        Me.mnuUsersShowteams1.Name = "mnuUsersShowteams1"
        Me.Separator30.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator30.Key = "Separator"
        Me.Separator30.Name = "Separator30"
        Me.mnuMakeSingleColumn1.Key = "mnuMakeSingleColumn"
        Me.mnuMakeSingleColumn1.Name = "mnuMakeSingleColumn1"
        Me.mnuMakeUniqColumns1.Key = "mnuMakeUniqColumns"
        Me.mnuMakeUniqColumns1.Name = "mnuMakeUniqColumns1"
        Me.Separator56.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator56.Key = "Separator"
        Me.Separator56.Name = "Separator56"
        Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
        Me.UiContextMenu3.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu3.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator57, Me.mnuColumnsBestFitAll1, Me.mnuColumnsAutoFit1, Me.Separator58, Me.mnuColumnEditDetails1, Me.mnuColumnsAddNew1, Me.mnuColumnsFrozen1, Me.Separator59, Me.ACT_Customize_columns2})
        Me.UiContextMenu3.Key = "ContextMenuColumns"
        Me.mnuSortAscending1.Key = "mnuSortAscending"
        Me.mnuSortAscending1.Name = "mnuSortAscending1"
        Me.mnuSortDescending1.Key = "mnuSortDescending"
        Me.mnuSortDescending1.Name = "mnuSortDescending1"
        Me.Separator57.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator57.Key = "Separator"
        Me.Separator57.Name = "Separator57"
        Me.mnuColumnsBestFitAll1.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll1.Name = "mnuColumnsBestFitAll1"
        Me.mnuColumnsAutoFit1.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit1.Name = "mnuColumnsAutoFit1"
        Me.Separator58.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator58.Key = "Separator"
        Me.Separator58.Name = "Separator58"
        Me.mnuColumnEditDetails1.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails1.Name = "mnuColumnEditDetails1"
        Me.mnuColumnsAddNew1.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew1.Name = "mnuColumnsAddNew1"
        Me.mnuColumnsFrozen1.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen1.Name = "mnuColumnsFrozen1"
        Me.Separator59.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator59.Key = "Separator"
        Me.Separator59.Name = "Separator59"
        Me.ACT_Customize_columns2.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns2.Name = "ACT_Customize_columns2"
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        Me.LeftRebar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uicalendarToolbar})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.uicalendarToolbar)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.TopRebar1.Size = New System.Drawing.Size(905, 28)
        '
        'c
        '
        Me.c.Key = "mnuOpenSeries"
        Me.c.Name = "c"
        '
        'ACT_Schedule1
        '
        Me.ACT_Schedule1.Key = "ACT_Schedule"
        Me.ACT_Schedule1.Name = "ACT_Schedule1"
        Me.ACT_Schedule1.Text = "New"
        Me.ACT_Schedule1.ToolTipText = "New Activity"
        '
        'mnuEdit1
        '
        Me.mnuEdit1.Key = "mnuEdit"
        Me.mnuEdit1.Name = "mnuEdit1"
        '
        'ACT_Clear_multiple_activities1
        '
        Me.ACT_Clear_multiple_activities1.Key = "ACT_Clear_multiple_activities"
        Me.ACT_Clear_multiple_activities1.Name = "ACT_Clear_multiple_activities1"
        '
        'mnuDelete1
        '
        Me.mnuDelete1.Key = "mnuDelete"
        Me.mnuDelete1.Name = "mnuDelete1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuColor1
        '
        Me.mnuColor1.Key = "mnuColor"
        Me.mnuColor1.Name = "mnuColor1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuDocuments1
        '
        Me.mnuDocuments1.Key = "mnuDocuments"
        Me.mnuDocuments1.Name = "mnuDocuments1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuQuery1
        '
        Me.mnuQuery1.Key = "mnuQuery"
        Me.mnuQuery1.Name = "mnuQuery1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuColumns1
        '
        Me.mnuColumns1.Key = "mnuColumns"
        Me.mnuColumns1.Name = "mnuColumns1"
        '
        'SORT1
        '
        Me.SORT1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.SORT1.ControlWidth = 50
        Me.SORT1.Key = "SORT"
        Me.SORT1.Name = "SORT1"
        Me.SORT1.Text = "Sort"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'GROUPBY1
        '
        Me.GROUPBY1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.GROUPBY1.Key = "GROUPBY"
        Me.GROUPBY1.Name = "GROUPBY1"
        Me.GROUPBY1.Text = "Group"
        '
        'EXPAND1
        '
        Me.EXPAND1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.EXPAND1.Key = "EXPAND"
        Me.EXPAND1.Name = "EXPAND1"
        Me.EXPAND1.Text = "Expand"
        '
        'COLLAPSE1
        '
        Me.COLLAPSE1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.COLLAPSE1.Key = "COLLAPSE"
        Me.COLLAPSE1.Name = "COLLAPSE1"
        Me.COLLAPSE1.Text = "Collapse"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuOptions1
        '
        Me.mnuOptions1.Key = "mnuOptions"
        Me.mnuOptions1.Name = "mnuOptions1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'REFRESHTASKS1
        '
        Me.REFRESHTASKS1.Key = "REFRESHTASKS"
        Me.REFRESHTASKS1.Name = "REFRESHTASKS1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'EXPORT2EXCEL1
        '
        Me.EXPORT2EXCEL1.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL1.Name = "EXPORT2EXCEL1"
        Me.EXPORT2EXCEL1.Text = "Excel"
        '
        'PRINT1
        '
        Me.PRINT1.Key = "PRINT"
        Me.PRINT1.Name = "PRINT1"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'mnuHelp1
        '
        Me.mnuHelp1.Key = "mnuHelp"
        Me.mnuHelp1.Name = "mnuHelp1"
        '
        'ACT_Schedule2
        '
        Me.ACT_Schedule2.Key = "ACT_Schedule"
        Me.ACT_Schedule2.Name = "ACT_Schedule2"
        Me.ACT_Schedule2.Text = "New"
        Me.ACT_Schedule2.ToolTipText = "New Activity"
        '
        'mnuEdit2
        '
        Me.mnuEdit2.Key = "mnuEdit"
        Me.mnuEdit2.Name = "mnuEdit2"
        '
        'ACT_Clear_multiple_activities2
        '
        Me.ACT_Clear_multiple_activities2.Key = "ACT_Clear_multiple_activities"
        Me.ACT_Clear_multiple_activities2.Name = "ACT_Clear_multiple_activities2"
        '
        'mnuDelete2
        '
        Me.mnuDelete2.Key = "mnuDelete"
        Me.mnuDelete2.Name = "mnuDelete2"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'mnuDocuments2
        '
        Me.mnuDocuments2.Key = "mnuDocuments"
        Me.mnuDocuments2.Name = "mnuDocuments2"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuQuery2
        '
        Me.mnuQuery2.Key = "mnuQuery"
        Me.mnuQuery2.Name = "mnuQuery2"
        '
        'Separator13
        '
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'mnuColumns2
        '
        Me.mnuColumns2.Key = "mnuColumns"
        Me.mnuColumns2.Name = "mnuColumns2"
        '
        'SORT2
        '
        Me.SORT2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.SORT2.ControlWidth = 50
        Me.SORT2.Key = "SORT"
        Me.SORT2.Name = "SORT2"
        Me.SORT2.Text = "Sort"
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'GROUPBY2
        '
        Me.GROUPBY2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.GROUPBY2.Key = "GROUPBY"
        Me.GROUPBY2.Name = "GROUPBY2"
        Me.GROUPBY2.Text = "Group"
        '
        'EXPAND2
        '
        Me.EXPAND2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.EXPAND2.Key = "EXPAND"
        Me.EXPAND2.Name = "EXPAND2"
        Me.EXPAND2.Text = "Expand"
        '
        'COLLAPSE2
        '
        Me.COLLAPSE2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.COLLAPSE2.Key = "COLLAPSE"
        Me.COLLAPSE2.Name = "COLLAPSE2"
        Me.COLLAPSE2.Text = "Collapse"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
        '
        'mnuOptions2
        '
        Me.mnuOptions2.Key = "mnuOptions"
        Me.mnuOptions2.Name = "mnuOptions2"
        '
        'Separator16
        '
        Me.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator16.Key = "Separator"
        Me.Separator16.Name = "Separator16"
        '
        'REFRESHTASKS2
        '
        Me.REFRESHTASKS2.Key = "REFRESHTASKS"
        Me.REFRESHTASKS2.Name = "REFRESHTASKS2"
        '
        'Separator17
        '
        Me.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator17.Key = "Separator"
        Me.Separator17.Name = "Separator17"
        '
        'EXPORT2EXCEL2
        '
        Me.EXPORT2EXCEL2.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL2.Name = "EXPORT2EXCEL2"
        Me.EXPORT2EXCEL2.Text = "Excel"
        '
        'PRINT2
        '
        Me.PRINT2.Key = "PRINT"
        Me.PRINT2.Name = "PRINT2"
        '
        'Separator18
        '
        Me.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator18.Key = "Separator"
        Me.Separator18.Name = "Separator18"
        '
        'mnuHelp2
        '
        Me.mnuHelp2.Key = "mnuHelp"
        Me.mnuHelp2.Name = "mnuHelp2"
        '
        'UiPanelGroup1
        '
        Me.UiPanelGroup1.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.OutlookNavigator
        Me.UiPanelGroup1.Location = New System.Drawing.Point(1, 155)
        Me.UiPanelGroup1.Name = "UiPanelGroup1"
        Me.UiPanelGroup1.Size = New System.Drawing.Size(165, 308)
        Me.UiPanelGroup1.TabIndex = 1
        Me.UiPanelGroup1.TextAlignment = Janus.Windows.UI.Dock.PanelTextAlignment.Far
        '
        'UiPanelGroup2
        '
        Me.UiPanelGroup2.FloatingLocation = New System.Drawing.Point(731, 287)
        Me.UiPanelGroup2.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.OutlookNavigator
        Me.UiPanelGroup2.Location = New System.Drawing.Point(3, 3)
        Me.UiPanelGroup2.Name = "UiPanelGroup2"
        Me.UiPanelGroup2.Size = New System.Drawing.Size(200, 200)
        Me.UiPanelGroup2.TabIndex = 6
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 750000
        '
        'oDSTasks
        '
        Me.oDSTasks.DataSetName = "oDSTasks"
        Me.oDSTasks.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSTasks.Tables.AddRange(New System.Data.DataTable() {Me.Tasks, Me.Contacts})
        '
        'Tasks
        '
        Me.Tasks.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21, Me.DataColumn22, Me.DataColumn23, Me.DataColumn24, Me.DataColumn25, Me.DataColumn26, Me.DataColumn27, Me.DataColumn28, Me.DataColumn29, Me.DataColumn30, Me.DataColumn31, Me.DataColumn32, Me.DataColumn33, Me.DataColumn34, Me.DataColumn35, Me.DataColumn36, Me.DataColumn37, Me.DataColumn38, Me.DataColumn39, Me.DataColumn40, Me.DataColumn41, Me.DataColumn42, Me.DataColumn43, Me.DataColumn44, Me.DataColumn45, Me.DataColumn46, Me.DataColumn47, Me.DataColumn48, Me.DataColumn49, Me.DataColumn50, Me.DataColumn51, Me.DataColumn52, Me.DataColumn53, Me.DataColumn54, Me.DataColumn55, Me.DataColumn56, Me.DataColumn57, Me.DataColumn58, Me.DataColumn59, Me.DataColumn60, Me.DataColumn61, Me.DataColumn62, Me.DataColumn63, Me.DataColumn64, Me.DataColumn65, Me.DataColumn66, Me.DataColumn67, Me.DataColumn68, Me.DataColumn69, Me.DataColumn70, Me.DataColumn71, Me.DataColumn72, Me.DataColumn73, Me.DataColumn74, Me.DataColumn75, Me.DataColumn76, Me.DataColumn77, Me.DataColumn78, Me.DataColumn79, Me.DataColumn80, Me.DataColumn81, Me.DataColumn82, Me.DataColumn83, Me.DataColumn84, Me.DataColumn85, Me.DataColumn86, Me.DataColumn87, Me.DataColumn88, Me.DataColumn89, Me.DataColumn90, Me.DataColumn91, Me.DataColumn92, Me.DataColumn93, Me.DataColumn94, Me.DataColumn95, Me.DataColumn96, Me.DataColumn97, Me.DataColumn98, Me.DataColumn99, Me.DataColumn100, Me.DataColumn101, Me.DataColumn102, Me.DataColumn103, Me.DataColumn104, Me.DataColumn105, Me.DataColumn106, Me.DataColumn107, Me.DataColumn108, Me.DataColumn109, Me.DataColumn110, Me.DataColumn111, Me.DataColumn112, Me.DataColumn113, Me.DataColumn115, Me.DataColumn116, Me.DataColumn231, Me.DataColumn233, Me.DataColumn234, Me.ParentID, Me.ACTActivity, Me.DataColumn238})
        Me.Tasks.TableName = "Tasks"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "ACTIVITY AccessorActivityId"
        Me.DataColumn1.ColumnName = "ACTIVITY AccessorActivityId"
        Me.DataColumn1.DataType = GetType(System.Guid)
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "ACTIVITY AccessorId"
        Me.DataColumn2.ColumnName = "ACTIVITY AccessorId"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "ACTIVITY AccessorName"
        Me.DataColumn3.ColumnName = "ACTIVITY AccessorName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ACTIVITY ActivityContacts"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ACTIVITY ActivityId"
        Me.DataColumn5.DataType = GetType(System.Guid)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "ACTIVITY ActivitySeriesAppliedId"
        Me.DataColumn6.DataType = GetType(System.Guid)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "ACTIVITY AlarmClearedDates"
        Me.DataColumn7.DataType = GetType(System.DateTime)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "ACTIVITY AlarmDue"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "ACTIVITY AssociatedWith"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "ACTIVITY Attachment"
        Me.DataColumn10.DataType = GetType(Boolean)
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "ACTIVITY BannerColor"
        Me.DataColumn11.DataType = GetType(Integer)
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "ACTIVITY CalendarAccessLevel"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "ACTIVITY ClearedDates"
        Me.DataColumn13.DataType = GetType(System.DateTime)
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "ACTIVITY ContactCount"
        Me.DataColumn14.DataType = GetType(Integer)
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "ACTIVITY CoreFieldsChanged"
        Me.DataColumn15.DataType = GetType(Boolean)
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "ACTIVITY CreateDate"
        Me.DataColumn16.DataType = GetType(System.DateTime)
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "ACTIVITY CurrentStateCompanies"
        '
        'DataColumn18
        '
        Me.DataColumn18.ColumnName = "ACTIVITY CurrentStateGroups"
        '
        'DataColumn19
        '
        Me.DataColumn19.ColumnName = "ACTIVITY DataExchangeCreateDate"
        Me.DataColumn19.DataType = GetType(System.DateTime)
        '
        'DataColumn20
        '
        Me.DataColumn20.ColumnName = "ACTIVITY DataExchangeEditDate"
        Me.DataColumn20.DataType = GetType(System.DateTime)
        '
        'DataColumn21
        '
        Me.DataColumn21.ColumnName = "ACTIVITY DeletedDates"
        Me.DataColumn21.DataType = GetType(System.DateTime)
        '
        'DataColumn22
        '
        Me.DataColumn22.ColumnName = "ACTIVITY Details"
        '
        'DataColumn23
        '
        Me.DataColumn23.ColumnName = "ACTIVITY Duration"
        '
        'DataColumn24
        '
        Me.DataColumn24.ColumnName = "ACTIVITY DurationDaysUp"
        '
        'DataColumn25
        '
        Me.DataColumn25.ColumnName = "ACTIVITY DurationValue"
        Me.DataColumn25.DataType = GetType(Long)
        '
        'DataColumn26
        '
        Me.DataColumn26.ColumnName = "ACTIVITY EditDate"
        Me.DataColumn26.DataType = GetType(System.DateTime)
        '
        'DataColumn27
        '
        Me.DataColumn27.ColumnName = "ACTIVITY EmailBody"
        '
        'DataColumn28
        '
        Me.DataColumn28.ColumnName = "ACTIVITY EmailSubject"
        '
        'DataColumn29
        '
        Me.DataColumn29.ColumnName = "ACTIVITY EndTime"
        Me.DataColumn29.DataType = GetType(System.DateTime)
        '
        'DataColumn30
        '
        Me.DataColumn30.ColumnName = "ACTIVITY EventName"
        '
        'DataColumn31
        '
        Me.DataColumn31.ColumnName = "ACTIVITY ExistsInDB"
        Me.DataColumn31.DataType = GetType(Boolean)
        '
        'DataColumn32
        '
        Me.DataColumn32.ColumnName = "ACTIVITY ExternalId"
        '
        'DataColumn33
        '
        Me.DataColumn33.ColumnName = "ACTIVITY GCMembershipChanged"
        Me.DataColumn33.DataType = GetType(Boolean)
        '
        'DataColumn34
        '
        Me.DataColumn34.ColumnName = "ACTIVITY HasAttachment"
        Me.DataColumn34.DataType = GetType(Boolean)
        '
        'DataColumn35
        '
        Me.DataColumn35.ColumnName = "ACTIVITY HiddenContactCount"
        Me.DataColumn35.DataType = GetType(Integer)
        '
        'DataColumn36
        '
        Me.DataColumn36.ColumnName = "ACTIVITY InsertSeparateActivityPerContact"
        Me.DataColumn36.DataType = GetType(Boolean)
        '
        'DataColumn37
        '
        Me.DataColumn37.ColumnName = "ACTIVITY InvitationFieldsChanged"
        Me.DataColumn37.DataType = GetType(Boolean)
        '
        'DataColumn38
        '
        Me.DataColumn38.ColumnName = "ACTIVITY InvitationStatus"
        '
        'DataColumn39
        '
        Me.DataColumn39.ColumnName = "ACTIVITY IsAlarmCleared"
        Me.DataColumn39.DataType = GetType(Boolean)
        '
        'DataColumn40
        '
        Me.DataColumn40.ColumnName = "ACTIVITY IsAlarmed"
        Me.DataColumn40.DataType = GetType(Boolean)
        '
        'DataColumn41
        '
        Me.DataColumn41.ColumnName = "ACTIVITY IsCleared"
        Me.DataColumn41.DataType = GetType(Boolean)
        '
        'DataColumn42
        '
        Me.DataColumn42.ColumnName = "ACTIVITY IsClearedWithHistory"
        Me.DataColumn42.DataType = GetType(Boolean)
        '
        'DataColumn43
        '
        Me.DataColumn43.ColumnName = "ACTIVITY IsDeleted"
        Me.DataColumn43.DataType = GetType(Boolean)
        '
        'DataColumn44
        '
        Me.DataColumn44.ColumnName = "ACTIVITY IsDirty"
        Me.DataColumn44.DataType = GetType(Boolean)
        '
        'DataColumn45
        '
        Me.DataColumn45.ColumnName = "ACTIVITY IsEvent"
        Me.DataColumn45.DataType = GetType(Boolean)
        '
        'DataColumn46
        '
        Me.DataColumn46.ColumnName = "ACTIVITY IsFirstOccurrence"
        Me.DataColumn46.DataType = GetType(Boolean)
        '
        'DataColumn47
        '
        Me.DataColumn47.ColumnName = "ACTIVITY IsInvitationAcknowledged"
        Me.DataColumn47.DataType = GetType(Boolean)
        '
        'DataColumn48
        '
        Me.DataColumn48.ColumnName = "ACTIVITY IsLoggedUserAParticipant"
        Me.DataColumn48.DataType = GetType(Boolean)
        '
        'DataColumn49
        '
        Me.DataColumn49.ColumnName = "ACTIVITY IsLoggedUserOnlyParticipant"
        Me.DataColumn49.DataType = GetType(Boolean)
        '
        'DataColumn50
        '
        Me.DataColumn50.ColumnName = "ACTIVITY IsLoggedUserOrganizer"
        Me.DataColumn50.DataType = GetType(Boolean)
        '
        'DataColumn51
        '
        Me.DataColumn51.ColumnName = "ACTIVITY IsLoggedUsersInstance"
        Me.DataColumn51.DataType = GetType(Boolean)
        '
        'DataColumn52
        '
        Me.DataColumn52.ColumnName = "ACTIVITY IsOrganizersInstance"
        Me.DataColumn52.DataType = GetType(Boolean)
        '
        'DataColumn53
        '
        Me.DataColumn53.ColumnName = "ACTIVITY IsPrivate"
        Me.DataColumn53.DataType = GetType(Boolean)
        '
        'DataColumn54
        '
        Me.DataColumn54.ColumnName = "ACTIVITY IsRecurEndless"
        Me.DataColumn54.DataType = GetType(Boolean)
        '
        'DataColumn55
        '
        Me.DataColumn55.ColumnName = "ACTIVITY IsRecurringEvent"
        Me.DataColumn55.DataType = GetType(Boolean)
        '
        'DataColumn56
        '
        Me.DataColumn56.ColumnName = "ACTIVITY IsTimeless"
        Me.DataColumn56.DataType = GetType(Boolean)
        '
        'DataColumn57
        '
        Me.DataColumn57.ColumnName = "ACTIVITY LeadMinutes"
        Me.DataColumn57.DataType = GetType(Integer)
        '
        'DataColumn58
        '
        Me.DataColumn58.ColumnName = "ACTIVITY ListDisplayOccurEndTime"
        '
        'DataColumn59
        '
        Me.DataColumn59.ColumnName = "ACTIVITY ListDisplayOccurTime"
        '
        'DataColumn60
        '
        Me.DataColumn60.ColumnName = "ACTIVITY Location"
        '
        'DataColumn61
        '
        Me.DataColumn61.ColumnName = "ACTIVITY MasterActivityId"
        Me.DataColumn61.DataType = GetType(System.Guid)
        '
        'DataColumn62
        '
        Me.DataColumn62.ColumnName = "ACTIVITY NewlyAddedUsers"
        '
        'DataColumn63
        '
        Me.DataColumn63.ColumnName = "ACTIVITY NonCoreDirtyFieldCount"
        Me.DataColumn63.DataType = GetType(Integer)
        '
        'DataColumn64
        '
        Me.DataColumn64.ColumnName = "ACTIVITY OccurEndTime"
        Me.DataColumn64.DataType = GetType(System.DateTime)
        '
        'DataColumn65
        '
        Me.DataColumn65.ColumnName = "ACTIVITY OccurTime"
        Me.DataColumn65.DataType = GetType(System.DateTime)
        '
        'DataColumn66
        '
        Me.DataColumn66.ColumnName = "ACTIVITY Organizer"
        '
        'DataColumn67
        '
        Me.DataColumn67.ColumnName = "ACTIVITY OrganizeUserId"
        Me.DataColumn67.DataType = GetType(System.Guid)
        '
        'DataColumn68
        '
        Me.DataColumn68.ColumnName = "ACTIVITY OriginalTime"
        Me.DataColumn68.DataType = GetType(System.DateTime)
        '
        'DataColumn69
        '
        Me.DataColumn69.ColumnName = "ACTIVITY PreEditAlarmCleared"
        Me.DataColumn69.DataType = GetType(Boolean)
        '
        'DataColumn70
        '
        Me.DataColumn70.ColumnName = "ACTIVITY PreEditOccurEndTime"
        Me.DataColumn70.DataType = GetType(System.DateTime)
        '
        'DataColumn71
        '
        Me.DataColumn71.ColumnName = "ACTIVITY PreEditOccurTime"
        Me.DataColumn71.DataType = GetType(System.DateTime)
        '
        'DataColumn72
        '
        Me.DataColumn72.ColumnName = "ACTIVITY PreEditRecurSpec"
        '
        'DataColumn73
        '
        Me.DataColumn73.Caption = "PreEditScheduledWithContactId"
        Me.DataColumn73.ColumnName = "ACTIVITY PreEditScheduledWithContactId"
        Me.DataColumn73.DataType = GetType(System.Guid)
        '
        'DataColumn74
        '
        Me.DataColumn74.ColumnName = "ACTIVITY PreEditStartTime"
        Me.DataColumn74.DataType = GetType(System.DateTime)
        '
        'DataColumn75
        '
        Me.DataColumn75.ColumnName = "ACTIVITY Priority"
        '
        'DataColumn76
        '
        Me.DataColumn76.ColumnName = "ACTIVITY PriorityId"
        Me.DataColumn76.DataType = GetType(Integer)
        '
        'DataColumn77
        '
        Me.DataColumn77.ColumnName = "ACTIVITY PriorityName"
        '
        'DataColumn78
        '
        Me.DataColumn78.ColumnName = "ACTIVITY PrioritySortId"
        Me.DataColumn78.DataType = GetType(Integer)
        '
        'DataColumn79
        '
        Me.DataColumn79.ColumnName = "ACTIVITY RecurChangeOption"
        '
        'DataColumn80
        '
        Me.DataColumn80.ColumnName = "ACTIVITY RecurCount"
        Me.DataColumn80.DataType = GetType(Integer)
        '
        'DataColumn81
        '
        Me.DataColumn81.ColumnName = "ACTIVITY RecurDay"
        Me.DataColumn81.DataType = GetType(Integer)
        '
        'DataColumn82
        '
        Me.DataColumn82.ColumnName = "ACTIVITY RecurDayType"
        '
        'DataColumn83
        '
        Me.DataColumn83.ColumnName = "ACTIVITY RecurEndDate"
        Me.DataColumn83.DataType = GetType(System.DateTime)
        '
        'DataColumn84
        '
        Me.DataColumn84.ColumnName = "ACTIVITY RecurFreq"
        Me.DataColumn84.DataType = GetType(Integer)
        '
        'DataColumn85
        '
        Me.DataColumn85.ColumnName = "ACTIVITY RecurModifier"
        '
        'DataColumn86
        '
        Me.DataColumn86.ColumnName = "ACTIVITY RecurMonth"
        Me.DataColumn86.DataType = GetType(Integer)
        '
        'DataColumn87
        '
        Me.DataColumn87.ColumnName = "ACTIVITY RecurPeriod"
        '
        'DataColumn88
        '
        Me.DataColumn88.ColumnName = "ACTIVITY RecurSourceActivityId"
        Me.DataColumn88.DataType = GetType(System.Guid)
        '
        'DataColumn89
        '
        Me.DataColumn89.ColumnName = "ACTIVITY RecurSpec"
        '
        'DataColumn90
        '
        Me.DataColumn90.ColumnName = "ACTIVITY Regarding"
        '
        'DataColumn91
        '
        Me.DataColumn91.ColumnName = "ACTIVITY Resources"
        '
        'DataColumn92
        '
        Me.DataColumn92.ColumnName = "ACTIVITY ScheduledBy"
        '
        'DataColumn93
        '
        Me.DataColumn93.ColumnName = "ACTIVITY ScheduledFor"
        '
        'DataColumn94
        '
        Me.DataColumn94.ColumnName = "ACTIVITY ScheduledWith"
        '
        'DataColumn95
        '
        Me.DataColumn95.ColumnName = "ACTIVITY ScheduledWithCompany"
        '
        'DataColumn96
        '
        Me.DataColumn96.ColumnName = "ACTIVITY ScheduledWithEmail"
        '
        'DataColumn97
        '
        Me.DataColumn97.ColumnName = "ACTIVITY ScheduledWithPhone"
        '
        'DataColumn98
        '
        Me.DataColumn98.ColumnName = "ACTIVITY ScheduledWithPhoneExt"
        '
        'DataColumn99
        '
        Me.DataColumn99.ColumnName = "ACTIVITY ScheduleFieldsChanged"
        Me.DataColumn99.DataType = GetType(Boolean)
        '
        'DataColumn100
        '
        Me.DataColumn100.ColumnName = "ACTIVITY SendAsEmail"
        Me.DataColumn100.DataType = GetType(Boolean)
        '
        'DataColumn101
        '
        Me.DataColumn101.ColumnName = "ACTIVITY SourceId"
        '
        'DataColumn102
        '
        Me.DataColumn102.ColumnName = "ACTIVITY StartTime"
        Me.DataColumn102.DataType = GetType(System.DateTime)
        '
        'DataColumn103
        '
        Me.DataColumn103.ColumnName = "ACTIVITY StatusExceptions"
        '
        'DataColumn104
        '
        Me.DataColumn104.ColumnName = "ACTIVITY TimeAndDurationString"
        '
        'DataColumn105
        '
        Me.DataColumn105.ColumnName = "ACTIVITY TimeString"
        '
        'DataColumn106
        '
        Me.DataColumn106.ColumnName = "ACTIVITY Type"
        '
        'DataColumn107
        '
        Me.DataColumn107.ColumnName = "ACTIVITY TypeId"
        Me.DataColumn107.DataType = GetType(Integer)
        '
        'DataColumn108
        '
        Me.DataColumn108.ColumnName = "ACTIVITY TypeImage"
        Me.DataColumn108.DataType = GetType(Object)
        '
        'DataColumn109
        '
        Me.DataColumn109.ColumnName = "ACTIVITY TypeName"
        '
        'DataColumn110
        '
        Me.DataColumn110.ColumnName = "ACTIVITY UniversalOccurenceDateChanged"
        Me.DataColumn110.DataType = GetType(Boolean)
        '
        'DataColumn111
        '
        Me.DataColumn111.ColumnName = "ACTIVITY UniversalOccurrenceDate"
        Me.DataColumn111.DataType = GetType(System.DateTime)
        '
        'DataColumn112
        '
        Me.DataColumn112.ColumnName = "ACTIVITY UpdateLinkedActivities"
        Me.DataColumn112.DataType = GetType(Boolean)
        '
        'DataColumn113
        '
        Me.DataColumn113.ColumnName = "ACTIVITY UseAllDayBanner"
        Me.DataColumn113.DataType = GetType(Boolean)
        '
        'DataColumn115
        '
        Me.DataColumn115.ColumnName = "ACTIVITY StartTimeWeek"
        Me.DataColumn115.DataType = GetType(Integer)
        '
        'DataColumn116
        '
        Me.DataColumn116.ColumnName = "ACTIVITY StartTimeMonth"
        Me.DataColumn116.DataType = GetType(Integer)
        '
        'DataColumn231
        '
        Me.DataColumn231.ColumnName = "ACTIVITY ActivityIdString"
        '
        'DataColumn233
        '
        Me.DataColumn233.ColumnName = "ACTIVITY Custom1"
        '
        'DataColumn234
        '
        Me.DataColumn234.ColumnName = "ACTIVITY Custom2"
        '
        'ParentID
        '
        Me.ParentID.ColumnName = "ACTIVITY ParentID"
        Me.ParentID.DataType = GetType(System.Guid)
        '
        'ACTActivity
        '
        Me.ACTActivity.ColumnName = "ACTActivity"
        Me.ACTActivity.DataType = GetType(Object)
        '
        'DataColumn238
        '
        Me.DataColumn238.ColumnName = "ACTIVITY AnnualDate"
        '
        'Contacts
        '
        Me.Contacts.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn237, Me.DataColumn240, Me.DataColumn239})
        Me.Contacts.TableName = "Contacts"
        '
        'DataColumn237
        '
        Me.DataColumn237.ColumnName = "ParentID"
        Me.DataColumn237.DataType = GetType(System.Guid)
        '
        'DataColumn240
        '
        Me.DataColumn240.ColumnName = "ActivityID"
        Me.DataColumn240.DataType = GetType(System.Guid)
        '
        'DataColumn239
        '
        Me.DataColumn239.ColumnName = "ContactID"
        Me.DataColumn239.DataType = GetType(System.Guid)
        '
        'UsrViewCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPanelSchedule)
        Me.Controls.Add(Me.uiPanelTimeLine)
        Me.Controls.Add(Me.UiPanelGroupSideBar)
        Me.Controls.Add(Me.UiPanelGroupPreferences)
        Me.Controls.Add(Me.uiPanelFilters)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "UsrViewCalendar"
        Me.Size = New System.Drawing.Size(905, 781)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelFilters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilters.ResumeLayout(False)
        Me.uiPanelFiltersContainer.ResumeLayout(False)
        CType(Me.GridEX_Filters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroupPreferences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupPreferences.ResumeLayout(False)
        CType(Me.uiPanelDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDateRange.ResumeLayout(False)
        Me.uiPanelDateRangeContainer.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.uiPanelTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTypes.ResumeLayout(False)
        Me.uiPanelTypesContainer.ResumeLayout(False)
        CType(Me.GridEX_Types, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPriority.ResumeLayout(False)
        Me.uiPanelPriorityContainer.ResumeLayout(False)
        CType(Me.GridEX_Priorities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelUsers.ResumeLayout(False)
        Me.uiPanelUsersContainer.ResumeLayout(False)
        CType(Me.GridEx_Users, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelResources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelResources.ResumeLayout(False)
        Me.uiPanelResourcesContainer.ResumeLayout(False)
        CType(Me.GridEX_Resources, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelOptions.ResumeLayout(False)
        Me.uiPanelOptionsContainer.ResumeLayout(False)
        CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        Me.uiPanelColorRulesContainer.ResumeLayout(False)
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroupSideBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupSideBar.ResumeLayout(False)
        CType(Me.uiPanelCalendarSmall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCalendarSmall.ResumeLayout(False)
        Me.uiPanelCalendarSmallContainer.ResumeLayout(False)
        CType(Me.calendar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCalendarButtons.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.UiPanelGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup3.ResumeLayout(False)
        CType(Me.uiPanelGridExTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelGridExTasks.ResumeLayout(False)
        CType(Me.uiPanelPowerNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPowerNotes.ResumeLayout(False)
        CType(Me.uiPanelDayView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDayView.ResumeLayout(False)
        CType(Me.uiPanelTimeLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTimeLine.ResumeLayout(False)
        CType(Me.uiPanelSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelSchedule.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uicalendarToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuScheddule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuFilterPanels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.UiPanelGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
