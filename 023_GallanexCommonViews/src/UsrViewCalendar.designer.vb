Option Explicit On
Option Strict Off

#Region "Imports"

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Common
Imports Janus.Windows.Schedule

#End Region

#Region "UsrCalendar Class Support Interface"

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageListPowerNotes As System.Windows.Forms.ImageList
    Friend WithEvents ImageListAppointments As System.Windows.Forms.ImageList
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents UiPanelGroupPreferences As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents uiPanelTypes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelTypesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelPriority As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPriorityContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelResources As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelResourcesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelColorRules As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelColorRulesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelCalendarSmall As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelCalendarSmallContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup1 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents ACT_Schedule1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SORT1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GROUPBY1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPAND1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents COLLAPSE1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents REFRESHTASKS1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelp1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SORT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GROUPBY2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPAND2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents COLLAPSE2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator16 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents REFRESHTASKS2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator17 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator18 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelp2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uicalendarToolbar As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColorCurrent As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents REFRESHTASKS As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Export As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCELCOLOR1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator19 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2OTHER1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FILTER As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FILTEROFF As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TASKRULES As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColorRules As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents OPTIONS As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator20 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator21 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator22 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ExportTo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents HELP As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ABOUT As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuZoomIn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuZoomOut As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCELCOLOR As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2OTHER As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Reschedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Send_activity_email As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Erase_Multiple_Activities As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Filter_Task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Print_task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ReAssignUser As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Help As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents HELP1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator23 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ABOUT1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Reschedule_Calendar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ExportTo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewToolbar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewFilterPanel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectMultiple As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChange As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChangePriority As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChangeType As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChangeRegarding As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFilter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Create_lookupReveresed As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAddNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuModes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator27 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryManage1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryFilterRow As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryManage As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsCustomize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSettings As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpInteractive1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpPDF1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator34 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpForum1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator35 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAbout1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpInteractive As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpPDF As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelpForum As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAbout As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachto As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToProject1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator38 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToContact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToCompanies1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToGroups1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToContact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToCompanies As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToGroups As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToProject As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenuScheddule As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ContextMenuFilterPanels As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator55 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectMultiple1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator56 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu3 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator57 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator58 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAddNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator59 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator39 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator42 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator43 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPAND4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents COLLAPSE4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator44 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents REFRESHTASKS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator47 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelp3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents UiCboYear As System.Windows.Forms.ComboBox
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Resources As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEx_Users As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Priorities As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Types As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelSchedule As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelScheduleContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelTimeLine As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelTimeLineContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents calendar1 As Janus.Windows.Schedule.Calendar
    Friend WithEvents uiPanelFilters As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelFiltersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_Filters As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuMakeUniqColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeSingleColumn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuActivityManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeUniqColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeSingleColumn1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuActivityManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNewActivity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNewActivity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptionsAppointments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuResourceSetBuilder As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuResourceSetBuilder1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMode1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelCalendarButtons As System.Windows.Forms.Panel
    Friend WithEvents uiBtnMonth As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnWorkWeek As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnWeek As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnDay As Janus.Windows.EditControls.UIButton
    Friend WithEvents mnuOpenActivity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenStatus As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenSeries As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHidePanels As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColorCurrent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SeparatorAfterColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenActivity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator28 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator36 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents c As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenStatus1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator29 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSendEmails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSendEmails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelGridExTasks As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGridExTasksContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelPowerNotes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPowerNotesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup2 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroupSideBar As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroup3 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents mnuManageTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuManageTeams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator30 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuUsersShowteams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuUsersShowteams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeam1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectResourceSet As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectResourceSet1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents uiPanelDayView As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDayViewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents Tasks As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    Friend WithEvents DataColumn32 As System.Data.DataColumn
    Friend WithEvents DataColumn33 As System.Data.DataColumn
    Friend WithEvents DataColumn34 As System.Data.DataColumn
    Friend WithEvents DataColumn35 As System.Data.DataColumn
    Friend WithEvents DataColumn36 As System.Data.DataColumn
    Friend WithEvents DataColumn37 As System.Data.DataColumn
    Friend WithEvents DataColumn38 As System.Data.DataColumn
    Friend WithEvents DataColumn39 As System.Data.DataColumn
    Friend WithEvents DataColumn40 As System.Data.DataColumn
    Friend WithEvents DataColumn41 As System.Data.DataColumn
    Friend WithEvents DataColumn42 As System.Data.DataColumn
    Friend WithEvents DataColumn43 As System.Data.DataColumn
    Friend WithEvents DataColumn44 As System.Data.DataColumn
    Friend WithEvents DataColumn45 As System.Data.DataColumn
    Friend WithEvents DataColumn46 As System.Data.DataColumn
    Friend WithEvents DataColumn47 As System.Data.DataColumn
    Friend WithEvents DataColumn48 As System.Data.DataColumn
    Friend WithEvents DataColumn49 As System.Data.DataColumn
    Friend WithEvents DataColumn50 As System.Data.DataColumn
    Friend WithEvents DataColumn51 As System.Data.DataColumn
    Friend WithEvents DataColumn52 As System.Data.DataColumn
    Friend WithEvents DataColumn53 As System.Data.DataColumn
    Friend WithEvents DataColumn54 As System.Data.DataColumn
    Friend WithEvents DataColumn55 As System.Data.DataColumn
    Friend WithEvents DataColumn56 As System.Data.DataColumn
    Friend WithEvents DataColumn57 As System.Data.DataColumn
    Friend WithEvents DataColumn58 As System.Data.DataColumn
    Friend WithEvents DataColumn59 As System.Data.DataColumn
    Friend WithEvents DataColumn60 As System.Data.DataColumn
    Friend WithEvents DataColumn61 As System.Data.DataColumn
    Friend WithEvents DataColumn62 As System.Data.DataColumn
    Friend WithEvents DataColumn63 As System.Data.DataColumn
    Friend WithEvents DataColumn64 As System.Data.DataColumn
    Friend WithEvents DataColumn65 As System.Data.DataColumn
    Friend WithEvents DataColumn66 As System.Data.DataColumn
    Friend WithEvents DataColumn67 As System.Data.DataColumn
    Friend WithEvents DataColumn68 As System.Data.DataColumn
    Friend WithEvents DataColumn69 As System.Data.DataColumn
    Friend WithEvents DataColumn70 As System.Data.DataColumn
    Friend WithEvents DataColumn71 As System.Data.DataColumn
    Friend WithEvents DataColumn72 As System.Data.DataColumn
    Friend WithEvents DataColumn73 As System.Data.DataColumn
    Friend WithEvents DataColumn74 As System.Data.DataColumn
    Friend WithEvents DataColumn75 As System.Data.DataColumn
    Friend WithEvents DataColumn76 As System.Data.DataColumn
    Friend WithEvents DataColumn77 As System.Data.DataColumn
    Friend WithEvents DataColumn78 As System.Data.DataColumn
    Friend WithEvents DataColumn79 As System.Data.DataColumn
    Friend WithEvents DataColumn80 As System.Data.DataColumn
    Friend WithEvents DataColumn81 As System.Data.DataColumn
    Friend WithEvents DataColumn82 As System.Data.DataColumn
    Friend WithEvents DataColumn83 As System.Data.DataColumn
    Friend WithEvents DataColumn84 As System.Data.DataColumn
    Friend WithEvents DataColumn85 As System.Data.DataColumn
    Friend WithEvents DataColumn86 As System.Data.DataColumn
    Friend WithEvents DataColumn87 As System.Data.DataColumn
    Friend WithEvents DataColumn88 As System.Data.DataColumn
    Friend WithEvents DataColumn89 As System.Data.DataColumn
    Friend WithEvents DataColumn90 As System.Data.DataColumn
    Friend WithEvents DataColumn91 As System.Data.DataColumn
    Friend WithEvents DataColumn92 As System.Data.DataColumn
    Friend WithEvents DataColumn93 As System.Data.DataColumn
    Friend WithEvents DataColumn94 As System.Data.DataColumn
    Friend WithEvents DataColumn95 As System.Data.DataColumn
    Friend WithEvents DataColumn96 As System.Data.DataColumn
    Friend WithEvents DataColumn97 As System.Data.DataColumn
    Friend WithEvents DataColumn98 As System.Data.DataColumn
    Friend WithEvents DataColumn99 As System.Data.DataColumn
    Friend WithEvents DataColumn100 As System.Data.DataColumn
    Friend WithEvents DataColumn101 As System.Data.DataColumn
    Friend WithEvents DataColumn102 As System.Data.DataColumn
    Friend WithEvents DataColumn103 As System.Data.DataColumn
    Friend WithEvents DataColumn104 As System.Data.DataColumn
    Friend WithEvents DataColumn105 As System.Data.DataColumn
    Friend WithEvents DataColumn106 As System.Data.DataColumn
    Friend WithEvents DataColumn107 As System.Data.DataColumn
    Friend WithEvents DataColumn108 As System.Data.DataColumn
    Friend WithEvents DataColumn109 As System.Data.DataColumn
    Friend WithEvents DataColumn110 As System.Data.DataColumn
    Friend WithEvents DataColumn111 As System.Data.DataColumn
    Friend WithEvents DataColumn112 As System.Data.DataColumn
    Friend WithEvents DataColumn113 As System.Data.DataColumn
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents ACTActivity As System.Data.DataColumn
    Friend WithEvents DataColumn238 As System.Data.DataColumn
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    Friend WithEvents mnuOpenSeries1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Series As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents uiPanelDateRange As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDateRangeContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnViewMode As Janus.Windows.EditControls.UIButton
    Friend WithEvents UibtnGotoToday As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlCalendarHeader As System.Windows.Forms.Panel
    Friend WithEvents lblCalendarHeader As System.Windows.Forms.Label
    Friend WithEvents Separator24 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiBtnNext As System.Windows.Forms.Button
    Friend WithEvents uiBtnPrevious As System.Windows.Forms.Button
    Friend WithEvents mnuView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewDaily1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewWorkWeek1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewWeekly1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMonthly1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewDaily As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewWeekly As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewWorkWeek As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMonthly As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuView1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnViewMonth As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnViewWeek As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnViewWork As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnViewDay As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnToday As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents bntPrevious As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnOptions As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnColor As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnDocument As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnExcel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnToggleTimeline As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnPrint As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnCreateLookup As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnDireactions As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnPanel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnPanelFilters As DevExpress.XtraEditors.DropDownButton

    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Friend HostApplicationType As GallanexEnumorators.HostApplicationType
    Friend WithEvents NavBarMobileTop As Object

#Region "New Events "

    Public Shared Event EventBeforeOptions As EventHandlerEntity
    Public Shared Event EventAfterOptions As EventHandlerEntity
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventBeforeDuplicate As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity
    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity
    Public Shared Event EventAfterRefresh As EventHandlerEntity
    Public Shared Event EventDoubleClicked As EventHandlerDoubleClicked
    Public Shared Event EventCommandClick As EventHandlerCommand
    Public Shared Event EventCurrentEntityItemsChanged As EventHandlerEntitySelected

    Public Event MasterSwitchChanged As EventHandler
#End Region

    Private CurrentActivityList As ActivityList

    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    Private WithEvents Schedule1 As Janus.Windows.Schedule.Schedule
    Private WithEvents ScheduleDayView As Janus.Windows.Schedule.Schedule
    Private WithEvents Timeline As usrTimeLine

    'View Modes

    Friend PreferencesCVP As Preferences_Calendar
    Friend Preferences As Preferences_Impact
    Friend PreferencesEntityExtended As Preferences_View

#Region "Popup Commands"
    Private WithEvents BaseTeamCommand As Janus.Windows.UI.CommandBars.UICommand

#End Region

    Friend oProgressBar As frmProgressBar

    Friend AryColorRules As ArrayList
    Friend AryDatesRange As ArrayList

#Region "SuperTipSet"
    Private _CurrentAppointment As ScheduleAppointment
    Private _SuperTipSettings As SuperTipSettings
    Private WithEvents _SuperToolTip As Janus.Windows.Common.JanusSuperTip
#End Region

    Private MyBannerFilter As Janus.Windows.Schedule.ScheduleFilterCondition

    Private _CurrentActivity As Activity

#Region "UnAssigned Resouces"

    Public Const UnAssignedResourceText As String = "Not Assigned"

#End Region

    Private oProgress As frmProgressBar

    Private WithEvents ACTRefreshMenu As CommandBarControl

#Region "YesNo"
    Private _ImageListYesNoPref As System.Windows.Forms.ImageList

#End Region

    Friend _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _PreferencesEntity As Preferences_View

    Private frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex

    Private StartDateFieldDescriptor As CustomEntityFieldDescriptor
    Private EndDateFieldDescriptor As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor1 As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor2 As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor3 As CustomEntityFieldDescriptor

    Private _cdg As CalendarDelegateGrantor

    Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Private _EntityBindingSource As BindingSource

    'Tasks List

End Class
#End Region
