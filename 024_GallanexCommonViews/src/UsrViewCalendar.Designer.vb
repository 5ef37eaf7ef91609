Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewCalendar))
        Me.ImageListPowerNotes = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListAppointments = New System.Windows.Forms.ImageList(Me.components)
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.ImgPanels = New System.Windows.Forms.ImageList(Me.components)
        Me.uiPanelFilters = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelFiltersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEX_Filters = New Janus.Windows.GridEX.GridEX
        Me.UiPanelGroupPreferences = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelDateRange = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDateRangeContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GridEX_DateRange = New Janus.Windows.GridEX.GridEX
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.uiBtnViewMode = New Janus.Windows.EditControls.UIButton
        Me.UibtnGotoToday = New Janus.Windows.EditControls.UIButton
        Me.uiPanelTypes = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelTypesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEX_Types = New Janus.Windows.GridEX.GridEX
        Me.uiPanelPriority = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelPriorityContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEX_Priorities = New Janus.Windows.GridEX.GridEX
        Me.uiPanelUsers = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelUsersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEx_Users = New Janus.Windows.GridEX.GridEX
        Me.uiPanelResources = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelResourcesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEX_Resources = New Janus.Windows.GridEX.GridEX
        Me.uiPanelOptions = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelOptionsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEX_Options = New Janus.Windows.GridEX.GridEX
        Me.uiPanelColorRules = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelColorRulesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEXColorRules = New Janus.Windows.GridEX.GridEX
        Me.UiPanelGroupSideBar = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelCalendarSmall = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelCalendarSmallContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.calendar1 = New Janus.Windows.Schedule.Calendar
        Me.uiPanelCalendarButtons = New System.Windows.Forms.Panel
        Me.uiBtnMonth = New Janus.Windows.EditControls.UIButton
        Me.uiBtnWorkWeek = New Janus.Windows.EditControls.UIButton
        Me.uiBtnWeek = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDay = New Janus.Windows.EditControls.UIButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UiCboMonth = New System.Windows.Forms.ComboBox
        Me.UiCboYear = New System.Windows.Forms.ComboBox
        Me.UiPanelGroup3 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelGridExTasks = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelGridExTasksContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelPowerNotes = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelPowerNotesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelDayView = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDayViewContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelTimeLine = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelTimeLineContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelSchedule = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelScheduleContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.uicalendarToolbar = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuEdit3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.ACT_Clear_multiple_activities3 = New Janus.Windows.UI.CommandBars.UICommand("mnuClear")
        Me.mnuDelete3 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator39 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColor2 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.Separator40 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDocuments3 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.Separator41 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery3 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.Separator42 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns3 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuViewMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewMode")
        Me.Separator43 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPAND4 = New Janus.Windows.UI.CommandBars.UICommand("mnuZoomIn")
        Me.COLLAPSE4 = New Janus.Windows.UI.CommandBars.UICommand("mnuZoomOut")
        Me.Separator44 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOptions3 = New Janus.Windows.UI.CommandBars.UICommand("mnuSettings")
        Me.Separator45 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.REFRESHTASKS3 = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.Separator46 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2EXCEL5 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.PRINT3 = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.Separator47 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelp3 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuColor = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.mnuColorCurrent = New Janus.Windows.UI.CommandBars.UICommand("mnuColorCurrent")
        Me.mnuColorRules = New Janus.Windows.UI.CommandBars.UICommand("mnuColorRules")
        Me.REFRESHTASKS = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.PRINT = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.Export = New Janus.Windows.UI.CommandBars.UICommand("Export")
        Me.EXPORT2EXCEL3 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.EXPORT2EXCELCOLOR1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.Separator19 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2OTHER1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.FILTER = New Janus.Windows.UI.CommandBars.UICommand("FILTER")
        Me.FILTEROFF = New Janus.Windows.UI.CommandBars.UICommand("FILTEROFF")
        Me.TASKRULES = New Janus.Windows.UI.CommandBars.UICommand("TASKRULES")
        Me.OPTIONS = New Janus.Windows.UI.CommandBars.UICommand("OPTIONS")
        Me.Separator20 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator21 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator22 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_ExportTo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.EXPORT2EXCEL4 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.HELP = New Janus.Windows.UI.CommandBars.UICommand("HELP")
        Me.ABOUT = New Janus.Windows.UI.CommandBars.UICommand("ABOUT")
        Me.mnuZoomIn = New Janus.Windows.UI.CommandBars.UICommand("mnuZoomIn")
        Me.mnuZoomOut = New Janus.Windows.UI.CommandBars.UICommand("mnuZoomOut")
        Me.EXPORT2EXCEL = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.EXPORT2EXCELCOLOR = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.EXPORT2OTHER = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.RESETPANELS = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.ACT_Reschedule = New Janus.Windows.UI.CommandBars.UICommand("ACT_Reschedule")
        Me.mnuViewDetails = New Janus.Windows.UI.CommandBars.UICommand("ACT_ViewDetails")
        Me.ACT_Send_activity_email = New Janus.Windows.UI.CommandBars.UICommand("ACT_Send_activity_email")
        Me.mnuClear = New Janus.Windows.UI.CommandBars.UICommand("mnuClear")
        Me.ACT_Erase_Multiple_Activities = New Janus.Windows.UI.CommandBars.UICommand("ACT_Erase_Multiple_Activities")
        Me.ACT_Goto_contact = New Janus.Windows.UI.CommandBars.UICommand("ACT_Goto_contact")
        Me.ACT_Create_lookup = New Janus.Windows.UI.CommandBars.UICommand("ACT_Create_lookup")
        Me.ACT_Filter_Task_list = New Janus.Windows.UI.CommandBars.UICommand("ACT_Filter_Task_list")
        Me.ACT_Customize_columns = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.ACT_Print_task_list = New Janus.Windows.UI.CommandBars.UICommand("ACT_Print_task_list")
        Me.ACT_ReAssignUser = New Janus.Windows.UI.CommandBars.UICommand("ACT_ReAssignUser")
        Me.ACT_Help = New Janus.Windows.UI.CommandBars.UICommand("ACT_Help")
        Me.HELP1 = New Janus.Windows.UI.CommandBars.UICommand("HELP")
        Me.RESETPANELS1 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.Separator23 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ABOUT1 = New Janus.Windows.UI.CommandBars.UICommand("ABOUT")
        Me.Reschedule_Calendar = New Janus.Windows.UI.CommandBars.UICommand("Reschedule_Calendar")
        Me.mnuACT_ExportTo = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.mnuViewToolbar = New Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbar")
        Me.mnuViewFilterPanel = New Janus.Windows.UI.CommandBars.UICommand("mnuViewFilterPanel")
        Me.mnuSelectAll = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectMultiple = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.mnuSelectorRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.mnuChange = New Janus.Windows.UI.CommandBars.UICommand("mnuChange")
        Me.mnuChangePriority = New Janus.Windows.UI.CommandBars.UICommand("mnuChangePriority")
        Me.mnuChangeType = New Janus.Windows.UI.CommandBars.UICommand("mnuChangeType")
        Me.mnuChangeRegarding = New Janus.Windows.UI.CommandBars.UICommand("mnuChangeRegarding")
        Me.mnuFilter = New Janus.Windows.UI.CommandBars.UICommand("mnuFilter")
        Me.mnuSortDescending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.mnuSortAscending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuColumnsBestFit = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFit")
        Me.mnuColumnsBestFitAll = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.mnuColumnsFrozen = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.mnuColumnEditDetails = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuACT_Create_lookupReveresed = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_Create_lookupReveresed")
        Me.mnuColumnsAddNew = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAddNew")
        Me.mnuDocuments = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.mnuModes = New Janus.Windows.UI.CommandBars.UICommand("mnuModes")
        Me.mnuQuery = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.mnuQueryNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.Separator27 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQueryManage1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuQueryNew = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.mnuQueryFilterRow = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryFilterRow")
        Me.mnuQueryManage = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuColumnSetNew = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetNew")
        Me.mnuColumnSetSave = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetSave")
        Me.mnuColumnsCustomize = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsCustomize")
        Me.mnuColumnSetManager = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetManager")
        Me.mnuSettings = New Janus.Windows.UI.CommandBars.UICommand("mnuSettings")
        Me.mnuOptionsAppointments = New Janus.Windows.UI.CommandBars.UICommand("mnuOptionsAppointments")
        Me.mnuHelp = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuHelpInteractive1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.Separator34 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelpForum1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.Separator35 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAbout1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuHelpInteractive = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.mnuHelpForum = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.mnuAbout = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuAttachto = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachto")
        Me.mnuAttachToProject1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.mnuAttachtoUnattach1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachtoUnattach")
        Me.Separator38 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAttachToContact1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToContact = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToProject = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.mnuAttachtoUnattach = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachtoUnattach")
        Me.mnuOpenParent = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuMakeUniqColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuMakeUniqColumns")
        Me.mnuMakeSingleColumn = New Janus.Windows.UI.CommandBars.UICommand("mnuMakeSingleColumn")
        Me.mnuActivityManager = New Janus.Windows.UI.CommandBars.UICommand("mnuActivityManager")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuNewActivity1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNewActivity")
        Me.mnuNewActivity = New Janus.Windows.UI.CommandBars.UICommand("mnuNewActivity")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuResourceSetBuilder = New Janus.Windows.UI.CommandBars.UICommand("mnuResourceSetBuilder")
        Me.mnuViewMode = New Janus.Windows.UI.CommandBars.UICommand("mnuViewMode")
        Me.mnuOpenActivity = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenActivity")
        Me.mnuOpenStatus = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenStatus")
        Me.mnuOpenSeries = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenSeries")
        Me.mnuHidePanels = New Janus.Windows.UI.CommandBars.UICommand("mnuHidePanels")
        Me.mnuMapIt = New Janus.Windows.UI.CommandBars.UICommand("mnuMapIt")
        Me.mnuSendEmails = New Janus.Windows.UI.CommandBars.UICommand("mnuSendEmails")
        Me.mnuManageTeams = New Janus.Windows.UI.CommandBars.UICommand("mnuManageTeams")
        Me.mnuUsersShowteams = New Janus.Windows.UI.CommandBars.UICommand("mnuUsersShowteams")
        Me.mnuSelectTeams = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.mnuSelectResourceSet = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectResourceSet")
        Me.mnuACT_Schedule_Series = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_Schedule_Series")
        Me.mnuSetDayColor = New Janus.Windows.UI.CommandBars.UICommand("mnuSetDayColor")
        Me.UiContextMenuScheddule = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuColorCurrent1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColorCurrent")
        Me.SeparatorAfterColor = New Janus.Windows.UI.CommandBars.UICommand("SeparatorAfterColor")
        Me.mnuOpenActivity1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenActivity")
        Me.mnuSendEmails1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSendEmails")
        Me.mnuMapIt1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMapIt")
        Me.Separator28 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuClear1 = New Janus.Windows.UI.CommandBars.UICommand("mnuClear")
        Me.mnuDelete4 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator36 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAttachto1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachto")
        Me.mnuOpenParent1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuOpenSeries1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenSeries")
        Me.mnuOpenStatus1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenStatus")
        Me.Separator29 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Goto_contact1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Goto_contact")
        Me.ACT_Create_lookup1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Create_lookup")
        Me.Separator31 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSetDayColor1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSetDayColor")
        Me.RESETPANELS3 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.ContextMenuFilterPanels = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectTeam1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.mnuSelectResourceSet1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectResourceSet")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectMultiple1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.Separator55 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuActivityManager1 = New Janus.Windows.UI.CommandBars.UICommand("mnuActivityManager")
        Me.mnuResourceSetBuilder1 = New Janus.Windows.UI.CommandBars.UICommand("mnuResourceSetBuilder")
        Me.mnuManageTeams1 = New Janus.Windows.UI.CommandBars.UICommand("mnuManageTeams")
        Me.mnuUsersShowteams1 = New Janus.Windows.UI.CommandBars.UICommand("mnuUsersShowteams")
        Me.Separator30 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMakeSingleColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMakeSingleColumn")
        Me.mnuMakeUniqColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMakeUniqColumns")
        Me.Separator56 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.UiContextMenu3 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator57 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.Separator58 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnEditDetails1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuColumnsAddNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAddNew")
        Me.mnuColumnsFrozen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.Separator59 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Customize_columns2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.c = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenSeries")
        Me.ACT_Schedule1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule")
        Me.mnuEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.ACT_Clear_multiple_activities1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Clear_multiple_activities")
        Me.mnuDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColor1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDocuments1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.SORT1 = New Janus.Windows.UI.CommandBars.UICommand("SORT")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.GROUPBY1 = New Janus.Windows.UI.CommandBars.UICommand("GROUPBY")
        Me.EXPAND1 = New Janus.Windows.UI.CommandBars.UICommand("EXPAND")
        Me.COLLAPSE1 = New Janus.Windows.UI.CommandBars.UICommand("COLLAPSE")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOptions1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.REFRESHTASKS1 = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2EXCEL1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.PRINT1 = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.ACT_Schedule2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule")
        Me.mnuEdit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.ACT_Clear_multiple_activities2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Clear_multiple_activities")
        Me.mnuDelete2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDocuments2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery2 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.Separator13 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.SORT2 = New Janus.Windows.UI.CommandBars.UICommand("SORT")
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.GROUPBY2 = New Janus.Windows.UI.CommandBars.UICommand("GROUPBY")
        Me.EXPAND2 = New Janus.Windows.UI.CommandBars.UICommand("EXPAND")
        Me.COLLAPSE2 = New Janus.Windows.UI.CommandBars.UICommand("COLLAPSE")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOptions2 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.Separator16 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.REFRESHTASKS2 = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.Separator17 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2EXCEL2 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.PRINT2 = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.Separator18 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelp2 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.UiPanelGroup1 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.UiPanelGroup2 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.oDSTasks = New System.Data.DataSet
        Me.Tasks = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.DataColumn11 = New System.Data.DataColumn
        Me.DataColumn12 = New System.Data.DataColumn
        Me.DataColumn13 = New System.Data.DataColumn
        Me.DataColumn14 = New System.Data.DataColumn
        Me.DataColumn15 = New System.Data.DataColumn
        Me.DataColumn16 = New System.Data.DataColumn
        Me.DataColumn17 = New System.Data.DataColumn
        Me.DataColumn18 = New System.Data.DataColumn
        Me.DataColumn19 = New System.Data.DataColumn
        Me.DataColumn20 = New System.Data.DataColumn
        Me.DataColumn21 = New System.Data.DataColumn
        Me.DataColumn22 = New System.Data.DataColumn
        Me.DataColumn23 = New System.Data.DataColumn
        Me.DataColumn24 = New System.Data.DataColumn
        Me.DataColumn25 = New System.Data.DataColumn
        Me.DataColumn26 = New System.Data.DataColumn
        Me.DataColumn27 = New System.Data.DataColumn
        Me.DataColumn28 = New System.Data.DataColumn
        Me.DataColumn29 = New System.Data.DataColumn
        Me.DataColumn30 = New System.Data.DataColumn
        Me.DataColumn31 = New System.Data.DataColumn
        Me.DataColumn32 = New System.Data.DataColumn
        Me.DataColumn33 = New System.Data.DataColumn
        Me.DataColumn34 = New System.Data.DataColumn
        Me.DataColumn35 = New System.Data.DataColumn
        Me.DataColumn36 = New System.Data.DataColumn
        Me.DataColumn37 = New System.Data.DataColumn
        Me.DataColumn38 = New System.Data.DataColumn
        Me.DataColumn39 = New System.Data.DataColumn
        Me.DataColumn40 = New System.Data.DataColumn
        Me.DataColumn41 = New System.Data.DataColumn
        Me.DataColumn42 = New System.Data.DataColumn
        Me.DataColumn43 = New System.Data.DataColumn
        Me.DataColumn44 = New System.Data.DataColumn
        Me.DataColumn45 = New System.Data.DataColumn
        Me.DataColumn46 = New System.Data.DataColumn
        Me.DataColumn47 = New System.Data.DataColumn
        Me.DataColumn48 = New System.Data.DataColumn
        Me.DataColumn49 = New System.Data.DataColumn
        Me.DataColumn50 = New System.Data.DataColumn
        Me.DataColumn51 = New System.Data.DataColumn
        Me.DataColumn52 = New System.Data.DataColumn
        Me.DataColumn53 = New System.Data.DataColumn
        Me.DataColumn54 = New System.Data.DataColumn
        Me.DataColumn55 = New System.Data.DataColumn
        Me.DataColumn56 = New System.Data.DataColumn
        Me.DataColumn57 = New System.Data.DataColumn
        Me.DataColumn58 = New System.Data.DataColumn
        Me.DataColumn59 = New System.Data.DataColumn
        Me.DataColumn60 = New System.Data.DataColumn
        Me.DataColumn61 = New System.Data.DataColumn
        Me.DataColumn62 = New System.Data.DataColumn
        Me.DataColumn63 = New System.Data.DataColumn
        Me.DataColumn64 = New System.Data.DataColumn
        Me.DataColumn65 = New System.Data.DataColumn
        Me.DataColumn66 = New System.Data.DataColumn
        Me.DataColumn67 = New System.Data.DataColumn
        Me.DataColumn68 = New System.Data.DataColumn
        Me.DataColumn69 = New System.Data.DataColumn
        Me.DataColumn70 = New System.Data.DataColumn
        Me.DataColumn71 = New System.Data.DataColumn
        Me.DataColumn72 = New System.Data.DataColumn
        Me.DataColumn73 = New System.Data.DataColumn
        Me.DataColumn74 = New System.Data.DataColumn
        Me.DataColumn75 = New System.Data.DataColumn
        Me.DataColumn76 = New System.Data.DataColumn
        Me.DataColumn77 = New System.Data.DataColumn
        Me.DataColumn78 = New System.Data.DataColumn
        Me.DataColumn79 = New System.Data.DataColumn
        Me.DataColumn80 = New System.Data.DataColumn
        Me.DataColumn81 = New System.Data.DataColumn
        Me.DataColumn82 = New System.Data.DataColumn
        Me.DataColumn83 = New System.Data.DataColumn
        Me.DataColumn84 = New System.Data.DataColumn
        Me.DataColumn85 = New System.Data.DataColumn
        Me.DataColumn86 = New System.Data.DataColumn
        Me.DataColumn87 = New System.Data.DataColumn
        Me.DataColumn88 = New System.Data.DataColumn
        Me.DataColumn89 = New System.Data.DataColumn
        Me.DataColumn90 = New System.Data.DataColumn
        Me.DataColumn91 = New System.Data.DataColumn
        Me.DataColumn92 = New System.Data.DataColumn
        Me.DataColumn93 = New System.Data.DataColumn
        Me.DataColumn94 = New System.Data.DataColumn
        Me.DataColumn95 = New System.Data.DataColumn
        Me.DataColumn96 = New System.Data.DataColumn
        Me.DataColumn97 = New System.Data.DataColumn
        Me.DataColumn98 = New System.Data.DataColumn
        Me.DataColumn99 = New System.Data.DataColumn
        Me.DataColumn100 = New System.Data.DataColumn
        Me.DataColumn101 = New System.Data.DataColumn
        Me.DataColumn102 = New System.Data.DataColumn
        Me.DataColumn103 = New System.Data.DataColumn
        Me.DataColumn104 = New System.Data.DataColumn
        Me.DataColumn105 = New System.Data.DataColumn
        Me.DataColumn106 = New System.Data.DataColumn
        Me.DataColumn107 = New System.Data.DataColumn
        Me.DataColumn108 = New System.Data.DataColumn
        Me.DataColumn109 = New System.Data.DataColumn
        Me.DataColumn110 = New System.Data.DataColumn
        Me.DataColumn111 = New System.Data.DataColumn
        Me.DataColumn112 = New System.Data.DataColumn
        Me.DataColumn113 = New System.Data.DataColumn
        Me.DataColumn115 = New System.Data.DataColumn
        Me.DataColumn116 = New System.Data.DataColumn
        Me.DataColumn231 = New System.Data.DataColumn
        Me.DataColumn233 = New System.Data.DataColumn
        Me.DataColumn234 = New System.Data.DataColumn
        Me.ParentID = New System.Data.DataColumn
        Me.ACTActivity = New System.Data.DataColumn
        Me.DataColumn238 = New System.Data.DataColumn
        Me.Contacts = New System.Data.DataTable
        Me.DataColumn237 = New System.Data.DataColumn
        Me.DataColumn240 = New System.Data.DataColumn
        Me.DataColumn239 = New System.Data.DataColumn
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilters.SuspendLayout()
        Me.uiPanelFiltersContainer.SuspendLayout()
        CType(Me.GridEX_Filters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroupPreferences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupPreferences.SuspendLayout()
        CType(Me.uiPanelDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDateRange.SuspendLayout()
        Me.uiPanelDateRangeContainer.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.uiPanelTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelTypes.SuspendLayout()
        Me.uiPanelTypesContainer.SuspendLayout()
        CType(Me.GridEX_Types, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelPriority.SuspendLayout()
        Me.uiPanelPriorityContainer.SuspendLayout()
        CType(Me.GridEX_Priorities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelUsers.SuspendLayout()
        Me.uiPanelUsersContainer.SuspendLayout()
        CType(Me.GridEx_Users, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelResources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelResources.SuspendLayout()
        Me.uiPanelResourcesContainer.SuspendLayout()
        CType(Me.GridEX_Resources, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelOptions.SuspendLayout()
        Me.uiPanelOptionsContainer.SuspendLayout()
        CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelColorRules.SuspendLayout()
        Me.uiPanelColorRulesContainer.SuspendLayout()
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroupSideBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupSideBar.SuspendLayout()
        CType(Me.uiPanelCalendarSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCalendarSmall.SuspendLayout()
        Me.uiPanelCalendarSmallContainer.SuspendLayout()
        CType(Me.calendar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCalendarButtons.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UiPanelGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroup3.SuspendLayout()
        CType(Me.uiPanelGridExTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelGridExTasks.SuspendLayout()
        CType(Me.uiPanelPowerNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelPowerNotes.SuspendLayout()
        CType(Me.uiPanelDayView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDayView.SuspendLayout()
        CType(Me.uiPanelTimeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelTimeLine.SuspendLayout()
        CType(Me.uiPanelSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelSchedule.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uicalendarToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuScheddule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuFilterPanels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.UiPanelGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListPowerNotes
        '
        Me.ImageListPowerNotes.ImageStream = CType(resources.GetObject("ImageListPowerNotes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPowerNotes.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPowerNotes.Images.SetKeyName(0, "")
        Me.ImageListPowerNotes.Images.SetKeyName(1, "")
        Me.ImageListPowerNotes.Images.SetKeyName(2, "")
        Me.ImageListPowerNotes.Images.SetKeyName(3, "")
        Me.ImageListPowerNotes.Images.SetKeyName(4, "")
        Me.ImageListPowerNotes.Images.SetKeyName(5, "")
        '
        'ImageListAppointments
        '
        Me.ImageListAppointments.ImageStream = CType(resources.GetObject("ImageListAppointments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListAppointments.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListAppointments.Images.SetKeyName(0, "")
        '
        'imgGridEx
        '
        Me.imgGridEx.ImageStream = CType(resources.GetObject("imgGridEx.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgGridEx.TransparentColor = System.Drawing.Color.Magenta
        Me.imgGridEx.Images.SetKeyName(0, "")
        Me.imgGridEx.Images.SetKeyName(1, "")
        Me.imgGridEx.Images.SetKeyName(2, "")
        Me.imgGridEx.Images.SetKeyName(3, "")
        Me.imgGridEx.Images.SetKeyName(4, "")
        Me.imgGridEx.Images.SetKeyName(5, "")
        Me.imgGridEx.Images.SetKeyName(6, "")
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.BackColorSplitter = System.Drawing.SystemColors.Control
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.ImageList = Me.ImgPanels
        Me.UiPanelManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiPanelManager1.Office2007CustomColor = System.Drawing.Color.Gray
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        Me.uiPanelFilters.Id = New System.Guid("a68736ce-1a5b-4305-a417-e321b3ffcd08")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelFilters)
        Me.UiPanelGroupPreferences.Id = New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c")
        Me.uiPanelDateRange.Id = New System.Guid("742bf181-6b89-4735-88d7-656cd16e7ff5")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelDateRange)
        Me.uiPanelTypes.Id = New System.Guid("1524c679-a154-419b-bad4-8f7ed9780ec7")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelTypes)
        Me.uiPanelPriority.Id = New System.Guid("821943c5-cdd1-4faa-b4da-3d2d034d25e3")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelPriority)
        Me.uiPanelUsers.Id = New System.Guid("e94f4318-3597-40d6-8e18-a738f524f7ae")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelUsers)
        Me.uiPanelResources.Id = New System.Guid("f7e73e47-9d9b-4943-b150-8cebd1ad17bb")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelResources)
        Me.uiPanelOptions.Id = New System.Guid("474aa158-67ca-42e7-84fd-2c8d222c7422")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelOptions)
        Me.uiPanelColorRules.Id = New System.Guid("5ec9d320-3f0b-49e0-839b-d4de9cdb2330")
        Me.UiPanelGroupPreferences.Panels.Add(Me.uiPanelColorRules)
        Me.UiPanelManager1.Panels.Add(Me.UiPanelGroupPreferences)
        Me.UiPanelGroupSideBar.Id = New System.Guid("dca07432-ddd5-4830-96eb-be0aa27afd80")
        Me.uiPanelCalendarSmall.Id = New System.Guid("c36c10e0-5b8d-44d4-a2f2-71306d43ee83")
        Me.UiPanelGroupSideBar.Panels.Add(Me.uiPanelCalendarSmall)
        Me.UiPanelGroup3.Id = New System.Guid("a76df049-2aca-43b5-8c5e-e0dea69d1411")
        Me.uiPanelGridExTasks.Id = New System.Guid("d853f84e-15ef-4b1c-b7f9-3e5fb09a5d9b")
        Me.UiPanelGroup3.Panels.Add(Me.uiPanelGridExTasks)
        Me.uiPanelPowerNotes.Id = New System.Guid("2f3d4924-2b85-4d10-b0fb-2a2ebf8b06f2")
        Me.UiPanelGroup3.Panels.Add(Me.uiPanelPowerNotes)
        Me.uiPanelDayView.Id = New System.Guid("ca9665ff-6092-4eec-8299-8934544852a0")
        Me.UiPanelGroup3.Panels.Add(Me.uiPanelDayView)
        Me.UiPanelGroupSideBar.Panels.Add(Me.UiPanelGroup3)
        Me.UiPanelManager1.Panels.Add(Me.UiPanelGroupSideBar)
        Me.uiPanelTimeLine.Id = New System.Guid("5c760c8b-b5ba-4b0e-8971-0091a3e0e223")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelTimeLine)
        Me.uiPanelSchedule.Id = New System.Guid("54a647ad-1141-4e07-8b09-522e12d54ce3")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelSchedule)
        '
        'Design Time Panel Info
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a68736ce-1a5b-4305-a417-e321b3ffcd08"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(200, 749), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Top, False, New System.Drawing.Size(905, 155), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("742bf181-6b89-4735-88d7-656cd16e7ff5"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("1524c679-a154-419b-bad4-8f7ed9780ec7"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("821943c5-cdd1-4faa-b4da-3d2d034d25e3"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 150, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("e94f4318-3597-40d6-8e18-a738f524f7ae"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 150, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("f7e73e47-9d9b-4943-b150-8cebd1ad17bb"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 150, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("474aa158-67ca-42e7-84fd-2c8d222c7422"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 150, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("5ec9d320-3f0b-49e0-839b-d4de9cdb2330"), New System.Guid("078dbfa7-a92d-43d2-8c02-8237e741978c"), 176, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("dca07432-ddd5-4830-96eb-be0aa27afd80"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Right, False, New System.Drawing.Size(345, 598), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("c36c10e0-5b8d-44d4-a2f2-71306d43ee83"), New System.Guid("dca07432-ddd5-4830-96eb-be0aa27afd80"), 218, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a76df049-2aca-43b5-8c5e-e0dea69d1411"), New System.Guid("dca07432-ddd5-4830-96eb-be0aa27afd80"), Janus.Windows.UI.Dock.PanelGroupStyle.VerticalTiles, False, 390, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("d853f84e-15ef-4b1c-b7f9-3e5fb09a5d9b"), New System.Guid("a76df049-2aca-43b5-8c5e-e0dea69d1411"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("2f3d4924-2b85-4d10-b0fb-2a2ebf8b06f2"), New System.Guid("a76df049-2aca-43b5-8c5e-e0dea69d1411"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("ca9665ff-6092-4eec-8299-8934544852a0"), New System.Guid("a76df049-2aca-43b5-8c5e-e0dea69d1411"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("5c760c8b-b5ba-4b0e-8971-0091a3e0e223"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(800, 154), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("54a647ad-1141-4e07-8b09-522e12d54ce3"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(560, 598), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e56c3bb7-948c-468b-9c89-106d89d6f40e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("328a0383-4177-4b70-924e-b82abcb40e0f"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("73904438-e829-4af7-ac6e-d01f30882ba4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("cb0c75c2-1ea0-4805-9fa5-dccc40fd1f28"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("7d2e8669-72da-42aa-834f-ea4d17b8419e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5ecfde8e-e454-46b3-8b86-6689c308312a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1e3a0143-55b2-44e8-b32d-80de1f32e914"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("85ddee0a-a614-4e08-a64f-8486be63d652"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("59c27ac7-a382-4549-bb18-721949af1c7a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("2de3e58b-5b3f-436e-aead-3332f099c74e"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("82771555-e4f8-48a1-8894-283881c33a8b"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("22abc889-ac2c-4fae-982b-d28ad7b45f2f"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
