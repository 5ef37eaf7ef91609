Imports System.ComponentModel
Imports System.Text
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.EditControls
Imports Janus.Windows.FilterEditor

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX_FilesDataRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewTaskList))
        Dim GridEXColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXPriorities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXTypes_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXDateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXAvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXOptions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXTypesDetails_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXOptionsDetails_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.GridEX_FilesDataRules = New Janus.Windows.GridEX.GridEX
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.uiTaskListToolbarExtended = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.tbACT_Schedule = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule")
        Me.mnuEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.ACT_Clear_multiple_activities2 = New Janus.Windows.UI.CommandBars.UICommand("mnuClose")
        Me.mnuDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator22 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMapIt2 = New Janus.Windows.UI.CommandBars.UICommand("mnuMapIt")
        Me.mnuDocuments1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.EXPORT2EXCEL2 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.Separator37 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColor1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.mnuColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.Separator17 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.GROUPBY2 = New Janus.Windows.UI.CommandBars.UICommand("GROUPBY")
        Me.mnuOptions1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.Separator24 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.PRINT2 = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.REFRESHTASKS1 = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.mnuHelp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuColor2 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.mnuCOLOR = New Janus.Windows.UI.CommandBars.UICommand("COLOR")
        Me.mnuRefreshTasks = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.mnuExport = New Janus.Windows.UI.CommandBars.UICommand("Export")
        Me.EXPORT2EXCEL1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.EXPORT2EXCELCOLOR1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2OTHER1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.mnuFilter = New Janus.Windows.UI.CommandBars.UICommand("FILTER")
        Me.mnuFilterOff = New Janus.Windows.UI.CommandBars.UICommand("FILTEROFF")
        Me.mnuTaskRules = New Janus.Windows.UI.CommandBars.UICommand("TASKRULES")
        Me.mnuColorRules = New Janus.Windows.UI.CommandBars.UICommand("COLORRULES")
        Me.mnuOptions = New Janus.Windows.UI.CommandBars.UICommand("OPTIONS")
        Me.mnuACT_TagMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.mnuACT_editMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.Separator48 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.HEADER1 = New Janus.Windows.UI.CommandBars.UICommand("HEADER")
        Me.APPEARENCE1 = New Janus.Windows.UI.CommandBars.UICommand("APPEARENCE")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewCardStyle3 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewCardStyle")
        Me.Separator49 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_ExportTo2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.EXPORT2EXCEL4 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.mnuHelp = New Janus.Windows.UI.CommandBars.UICommand("HELP")
        Me.mnuAbout = New Janus.Windows.UI.CommandBars.UICommand("ABOUT")
        Me.mnuSort = New Janus.Windows.UI.CommandBars.UICommand("SORT")
        Me.mnuGroupBy = New Janus.Windows.UI.CommandBars.UICommand("GROUPBY")
        Me.mnuHeader = New Janus.Windows.UI.CommandBars.UICommand("HEADER")
        Me.mnuAppearance = New Janus.Windows.UI.CommandBars.UICommand("APPEARENCE")
        Me.mnuExpandCollapse = New Janus.Windows.UI.CommandBars.UICommand("EXPANDCOLLAPSE")
        Me.EXPAND1 = New Janus.Windows.UI.CommandBars.UICommand("EXPAND")
        Me.COLLAPSE1 = New Janus.Windows.UI.CommandBars.UICommand("COLLAPSE")
        Me.mnuExpand = New Janus.Windows.UI.CommandBars.UICommand("EXPAND")
        Me.mnuCollapse = New Janus.Windows.UI.CommandBars.UICommand("COLLAPSE")
        Me.mnuExport2Excel = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.mnuExport2ExcelColor = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.mnuExport2Other = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.mnuResetPanels = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.mnuACT_Schedule = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule")
        Me.ACT_Schedule_Call1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_Call")
        Me.ACT_Schedule_Meeting1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_Meeting")
        Me.ACT_Schedule_todo1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_todo")
        Me.ACT_Schedule_other1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_other")
        Me.mnuACT_Schedule_Series = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_Series")
        Me.mnuACT_Schedule_Call = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_Call")
        Me.mnuACT_Schedule_Meeting = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_Meeting")
        Me.mnuACT_Schedule_todo = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_todo")
        Me.mnuACT_Schedule_other = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule_other")
        Me.mnuACT_Reschedule = New Janus.Windows.UI.CommandBars.UICommand("ACT_Reschedule")
        Me.mnuACT_ViewDetails = New Janus.Windows.UI.CommandBars.UICommand("ACT_ViewDetails")
        Me.mnuACT_Send_activity_email = New Janus.Windows.UI.CommandBars.UICommand("ACT_Send_activity_email")
        Me.mnuClose = New Janus.Windows.UI.CommandBars.UICommand("mnuClose")
        Me.mnuErase = New Janus.Windows.UI.CommandBars.UICommand("mnuErase")
        Me.mnuACT_Goto_contact = New Janus.Windows.UI.CommandBars.UICommand("ACT_Goto_contact")
        Me.mnuACT_Create_lookup = New Janus.Windows.UI.CommandBars.UICommand("ACT_Create_lookup")
        Me.mnuACT_Filter_Task_list = New Janus.Windows.UI.CommandBars.UICommand("ACT_Filter_Task_list")
        Me.mnuACT_Customize_columns = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.mnuACT_Print_task_list = New Janus.Windows.UI.CommandBars.UICommand("ACT_Print_task_list")
        Me.mnuACT_ReAssignUser = New Janus.Windows.UI.CommandBars.UICommand("ACT_ReAssignUser")
        Me.mnuACT_TLP_Help = New Janus.Windows.UI.CommandBars.UICommand("ACT_Help")
        Me.HELP2 = New Janus.Windows.UI.CommandBars.UICommand("HELP")
        Me.RESETPANELS2 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ABOUT2 = New Janus.Windows.UI.CommandBars.UICommand("ABOUT")
        Me.Reschedule_Calendar = New Janus.Windows.UI.CommandBars.UICommand("Reschedule_Calendar")
        Me.mnuACT_editMode = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.mnuACT_TagMode = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.mnuACT_ExportTo = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.mnuACT_viewCardStyle = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewCardStyle")
        Me.mnuACT_viewToolbar = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewToolbar")
        Me.mnuACT_viewFilterPanel = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewFilterPanel")
        Me.mnuSelectAll = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectMultiple = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.mnuSelectorRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.mnuChange = New Janus.Windows.UI.CommandBars.UICommand("mnuChange")
        Me.MnuChangePriority = New Janus.Windows.UI.CommandBars.UICommand("mnuChangePriority")
        Me.mnuChangeType = New Janus.Windows.UI.CommandBars.UICommand("mnuChangeType")
        Me.mnuChangeRegarding = New Janus.Windows.UI.CommandBars.UICommand("mnuChangeRegarding")
        Me.mnuFilter2 = New Janus.Windows.UI.CommandBars.UICommand("mnuFilter")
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
        Me.mnuDocumentCreate = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentCreate")
        Me.mnuDocumentEmail = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentEmail")
        Me.mnuDocumentsAdd = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentsAdd")
        Me.mnuDocumentsOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentsOpen")
        Me.mnuModes = New Janus.Windows.UI.CommandBars.UICommand("mnuModes")
        Me.mnuEditMode = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.mnuTagMode = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.mnuQuery = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.mnuQueryNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.Separator38 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQueryFilterRow1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryFilterRow")
        Me.Separator39 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQueryManage1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuQueryNew = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.mnuQueryFilterRow = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryFilterRow")
        Me.mnuQueryManage = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuColumnSetNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetNew")
        Me.mnuColumnSetSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetSave")
        Me.Separator41 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsCustomize1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsCustomize")
        Me.Separator42 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnSetManager1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetManager")
        Me.mnuColumnSetNew = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetNew")
        Me.mnuColumnSetSave = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetSave")
        Me.mnuColumnsCustomize = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsCustomize")
        Me.mnuColumnSetManager = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetManager")
        Me.mnuOptions2 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.mnuACT_editMode2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.mnuACT_TagMode2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.Separator30 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.HEADER4 = New Janus.Windows.UI.CommandBars.UICommand("HEADER")
        Me.APPEARENCE4 = New Janus.Windows.UI.CommandBars.UICommand("APPEARENCE")
        Me.Separator44 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewToolbar2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewToolbar")
        Me.mnuACT_viewFilterPanel2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewFilterPanel")
        Me.Separator18 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_ExportTo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.Separator45 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewCardStyle2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewCardStyle")
        Me.RESETPANELS4 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.mnuHelp2 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuHelpInteractive1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.Separator21 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelpForum1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.Separator47 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAbout1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuHelpInteractive = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.mnuHelpForum = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.mnuAbout2 = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.ACT_ViewDetails1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_ViewDetails")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Reschedule1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Reschedule")
        Me.ACT_ReAssignUser1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_ReAssignUser")
        Me.Separator16 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuChange1 = New Janus.Windows.UI.CommandBars.UICommand("mnuChange")
        Me.mnuDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuAttachto = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachto")
        Me.mnuAttachToProject1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.mnuAttachtoUnattach1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachtoUnattach")
        Me.Separator19 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAttachToContacts1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToContact = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToProject = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.mnuAttachtoUnattach = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachtoUnattach")
        Me.mnuOpenParent = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuMapIt = New Janus.Windows.UI.CommandBars.UICommand("mnuMapIt")
        Me.mnuCustomize = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomize")
        Me.ACT_Customize_columns2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.SORT3 = New Janus.Windows.UI.CommandBars.UICommand("SORT")
        Me.GROUPBY3 = New Janus.Windows.UI.CommandBars.UICommand("GROUPBY")
        Me.mnuColor3 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.mnuOptions_General = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions_General")
        Me.mnu_Layout_DropDown = New Janus.Windows.UI.CommandBars.UICommand("mnu_Layout_DropDown")
        Me.ContextMenuACT = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.ACT_Schedule1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Schedule")
        Me.Reschedule_Calendar1 = New Janus.Windows.UI.CommandBars.UICommand("Reschedule_Calendar")
        Me.ACT_ReAssignUser2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_ReAssignUser")
        Me.mnuChange2 = New Janus.Windows.UI.CommandBars.UICommand("mnuChange")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_ViewDetails2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_ViewDetails")
        Me.mnuOpenParent1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuMapIt1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMapIt")
        Me.mnuAttachto1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachto")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Clear_multiple_activities1 = New Janus.Windows.UI.CommandBars.UICommand("mnuClose")
        Me.ACT_Erase_Activity1 = New Janus.Windows.UI.CommandBars.UICommand("mnuErase")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Goto_contact1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Goto_contact")
        Me.ACT_Create_lookup1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Create_lookup")
        Me.mnuACT_Create_lookupReveresed1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_Create_lookupReveresed")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Filter_Task_list1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Filter_Task_list")
        Me.mnuCustomize1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomize")
        Me.mnuOptions3 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.Separator13 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewToolbar1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewToolbar")
        Me.RESETPANELS3 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Print_task_list1 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Print_task_list")
        Me.ContextMenuDates = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.Separator31 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectMultiple1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.Separator29 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.ContextMenuColumns = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator32 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.Separator33 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnEditDetails1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuColumnsAddNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAddNew")
        Me.mnuColumnsFrozen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.Separator34 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Customize_columns3 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.imgMenuOLD = New System.Windows.Forms.ImageList(Me.components)
        Me.COLOR1 = New Janus.Windows.UI.CommandBars.UICommand("COLOR")
        Me.REFRESH1 = New Janus.Windows.UI.CommandBars.UICommand("REFRESHTASKS")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.PRINT1 = New Janus.Windows.UI.CommandBars.UICommand("PRINT")
        Me.Export1 = New Janus.Windows.UI.CommandBars.UICommand("Export")
        Me.COLUMNS1 = New Janus.Windows.UI.CommandBars.UICommand("COLUMNS")
        Me.LAYOUT1 = New Janus.Windows.UI.CommandBars.UICommand("SELECTLAYOUT")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FILTER1 = New Janus.Windows.UI.CommandBars.UICommand("FILTER")
        Me.FILTEROFF1 = New Janus.Windows.UI.CommandBars.UICommand("FILTEROFF")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.TASKRULES1 = New Janus.Windows.UI.CommandBars.UICommand("TASKRULES")
        Me.COLORRULES1 = New Janus.Windows.UI.CommandBars.UICommand("COLORRULES")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.OPTIONS1 = New Janus.Windows.UI.CommandBars.UICommand("OPTIONS")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.RESETPANELS1 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.HELP1 = New Janus.Windows.UI.CommandBars.UICommand("HELP")
        Me.ABOUT1 = New Janus.Windows.UI.CommandBars.UICommand("ABOUT")
        Me.GridEXColorRules = New Janus.Windows.GridEX.GridEX
        Me.GridEXPriorities = New Janus.Windows.GridEX.GridEX
        Me.GridEXTypes = New Janus.Windows.GridEX.GridEX
        Me.GridEXDateRange = New Janus.Windows.GridEX.GridEX
        Me.GridEXAvailUsers = New Janus.Windows.GridEX.GridEX
        Me.GridEXOptions = New Janus.Windows.GridEX.GridEX
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.ImgPanels = New System.Windows.Forms.ImageList(Me.components)
        Me.UiPanelGroup2 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelDates = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDatesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.cboFilterDateRange = New System.Windows.Forms.ComboBox
        Me.uiPanelTypes = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelTypesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.PanelTypes = New System.Windows.Forms.Panel
        Me.uiPanelPriority = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelPriorityContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelUsers = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelUsersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelOptions = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelOptionsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelColorRules = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelColorRulesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.UiPanelGroup1 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelDetailsTypes = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDetailsTypesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEXTypesDetails = New Janus.Windows.GridEX.GridEX
        Me.uiPanelDetailsOptions = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDetailsViewContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GridEXOptionsDetails = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UiBtnMoreOptions = New Janus.Windows.EditControls.UIButton
        Me.PanelTagMode = New System.Windows.Forms.Panel
        Me.lblSelectedText = New System.Windows.Forms.Label
        Me.uiBtnRemoveSelected = New Janus.Windows.EditControls.UIButton
        Me.uibuttonLookupSelected = New Janus.Windows.EditControls.UIButton
        Me.uiButtonTagAll = New Janus.Windows.EditControls.UIButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.uibtnUntagAll = New Janus.Windows.EditControls.UIButton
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
        Me.oDSTasks = New System.Data.DataSet
        Me.Contacts = New System.Data.DataTable
        Me.DataColumn237 = New System.Data.DataColumn
        Me.DataColumn240 = New System.Data.DataColumn
        Me.DataColumn239 = New System.Data.DataColumn
        Me.FORMAT2 = New Janus.Windows.UI.CommandBars.UICommand("FORMAT")
        Me.FORMAT3 = New Janus.Windows.UI.CommandBars.UICommand("FORMAT")
        Me.oDSInvitations = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.uichkAllContacts = New DevExpress.XtraEditors.CheckEdit
        Me.uiBtnSaveList = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSaveLookup = New Janus.Windows.EditControls.UIButton
        Me.imgInvitationStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuEdit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.pnlGridExActivities = New System.Windows.Forms.Panel
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTaskListToolbarExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXPriorities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXAvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroup2.SuspendLayout()
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDates.SuspendLayout()
        Me.uiPanelDatesContainer.SuspendLayout()
        CType(Me.uiPanelTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelTypes.SuspendLayout()
        Me.uiPanelTypesContainer.SuspendLayout()
        Me.PanelTypes.SuspendLayout()
        CType(Me.uiPanelPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelPriority.SuspendLayout()
        Me.uiPanelPriorityContainer.SuspendLayout()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelUsers.SuspendLayout()
        Me.uiPanelUsersContainer.SuspendLayout()
        CType(Me.uiPanelOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelOptions.SuspendLayout()
        Me.uiPanelOptionsContainer.SuspendLayout()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelColorRules.SuspendLayout()
        Me.uiPanelColorRulesContainer.SuspendLayout()
        CType(Me.UiPanelGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroup1.SuspendLayout()
        CType(Me.uiPanelDetailsTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDetailsTypes.SuspendLayout()
        Me.uiPanelDetailsTypesContainer.SuspendLayout()
        CType(Me.GridEXTypesDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelDetailsOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDetailsOptions.SuspendLayout()
        Me.uiPanelDetailsViewContainer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GridEXOptionsDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelTagMode.SuspendLayout()
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSInvitations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkAllContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX_FilesDataRules
        '
        Me.GridEX_FilesDataRules.ColumnAutoResize = True
        Me.GridEX_FilesDataRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_FilesDataRules_DesignTimeLayout.LayoutString = resources.GetString("GridEX_FilesDataRules_DesignTimeLayout.LayoutString")
        Me.GridEX_FilesDataRules.DesignTimeLayout = GridEX_FilesDataRules_DesignTimeLayout
        Me.GridEX_FilesDataRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_FilesDataRules.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_FilesDataRules.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_FilesDataRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_FilesDataRules.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_FilesDataRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_FilesDataRules.GroupByBoxVisible = False
        Me.GridEX_FilesDataRules.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_FilesDataRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_FilesDataRules.Name = "GridEX_FilesDataRules"
        Me.GridEX_FilesDataRules.Size = New System.Drawing.Size(279, 118)
        Me.GridEX_FilesDataRules.TabIndex = 1
        Me.GridEX_FilesDataRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.AddExtension = False
        Me.OpenFileDialog1.Filter = "Appointment Files|*.sch|All Files| *.*"
        Me.OpenFileDialog1.Title = "Schedule Sample"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uiTaskListToolbarExtended})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColor2, Me.mnuCOLOR, Me.mnuRefreshTasks, Me.mnuPrint, Me.mnuExport, Me.mnuFilter, Me.mnuFilterOff, Me.mnuTaskRules, Me.mnuColorRules, Me.mnuOptions, Me.mnuHelp, Me.mnuAbout, Me.mnuSort, Me.mnuGroupBy, Me.mnuHeader, Me.mnuAppearance, Me.mnuExpandCollapse, Me.mnuExpand, Me.mnuCollapse, Me.mnuExport2Excel, Me.mnuExport2ExcelColor, Me.mnuExport2Other, Me.mnuResetPanels, Me.mnuACT_Schedule, Me.mnuACT_Schedule_Series, Me.mnuACT_Schedule_Call, Me.mnuACT_Schedule_Meeting, Me.mnuACT_Schedule_todo, Me.mnuACT_Schedule_other, Me.mnuACT_Reschedule, Me.mnuACT_ViewDetails, Me.mnuACT_Send_activity_email, Me.mnuClose, Me.mnuErase, Me.mnuACT_Goto_contact, Me.mnuACT_Create_lookup, Me.mnuACT_Filter_Task_list, Me.mnuACT_Customize_columns, Me.mnuACT_Print_task_list, Me.mnuACT_ReAssignUser, Me.mnuACT_TLP_Help, Me.Reschedule_Calendar, Me.mnuACT_editMode, Me.mnuACT_TagMode, Me.mnuACT_ExportTo, Me.mnuACT_viewCardStyle, Me.mnuACT_viewToolbar, Me.mnuACT_viewFilterPanel, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectMultiple, Me.mnuSelectorRefresh, Me.mnuChange, Me.MnuChangePriority, Me.mnuChangeType, Me.mnuChangeRegarding, Me.mnuFilter2, Me.mnuSortDescending, Me.mnuSortAscending, Me.mnuColumnsBestFit, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuACT_Create_lookupReveresed, Me.mnuColumnsAddNew, Me.mnuDocuments, Me.mnuDocumentCreate, Me.mnuDocumentEmail, Me.mnuDocumentsAdd, Me.mnuDocumentsOpen, Me.mnuModes, Me.mnuQuery, Me.mnuQueryNew, Me.mnuQuerySave, Me.mnuQueryFilterRow, Me.mnuQueryManage, Me.mnuQueryClear, Me.mnuColumns2, Me.mnuColumnSetNew, Me.mnuColumnSetSave, Me.mnuColumnsCustomize, Me.mnuColumnSetManager, Me.mnuOptions2, Me.mnuHelp2, Me.mnuHelpInteractive, Me.mnuHelpPDF, Me.mnuHelpForum, Me.mnuAbout2, Me.mnuEdit, Me.mnuDelete, Me.mnuAttachto, Me.mnuAttachToContact, Me.mnuAttachToCompanies, Me.mnuAttachToGroups, Me.mnuAttachToProject, Me.mnuAttachtoUnattach, Me.mnuOpenParent, Me.mnuMapIt, Me.mnuCustomize, Me.mnuOptions_General, Me.mnu_Layout_DropDown})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuACT, Me.ContextMenuDates, Me.ContextMenuColumns})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("9f4dfe19-9a69-480e-b514-32471261ac1e")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'uiTaskListToolbarExtended
        '
        Me.uiTaskListToolbarExtended.AllowClose = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiTaskListToolbarExtended.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiTaskListToolbarExtended.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.uiTaskListToolbarExtended.CommandManager = Me.UiCommandManager1
        Me.uiTaskListToolbarExtended.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.tbACT_Schedule, Me.mnuEdit1, Me.ACT_Clear_multiple_activities2, Me.mnuDelete1, Me.Separator22, Me.mnuMapIt2, Me.mnuDocuments1, Me.EXPORT2EXCEL2, Me.Separator37, Me.mnuColor1, Me.mnuColumns1, Me.Separator17, Me.mnuQuery1, Me.GROUPBY2, Me.mnuOptions1, Me.Separator24, Me.PRINT2, Me.REFRESHTASKS1, Me.mnuHelp1})
        Me.uiTaskListToolbarExtended.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiTaskListToolbarExtended.FullRow = True
        Me.uiTaskListToolbarExtended.Key = "uiTaskListToolbarExtended"
        Me.uiTaskListToolbarExtended.Location = New System.Drawing.Point(0, 0)
        Me.uiTaskListToolbarExtended.Name = "uiTaskListToolbarExtended"
        Me.uiTaskListToolbarExtended.RowIndex = 0
        Me.uiTaskListToolbarExtended.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiTaskListToolbarExtended.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiTaskListToolbarExtended.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiTaskListToolbarExtended.Size = New System.Drawing.Size(1200, 28)
        Me.uiTaskListToolbarExtended.Text = "Task List Toolbar Extended"
        Me.uiTaskListToolbarExtended.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'tbACT_Schedule
        '
        Me.tbACT_Schedule.DropDownButtonStyle = Janus.Windows.UI.CommandBars.DropDownButtonStyle.DropDown
        Me.tbACT_Schedule.Key = "ACT_Schedule"
        Me.tbACT_Schedule.Name = "tbACT_Schedule"
        Me.tbACT_Schedule.Text = "New"
        Me.tbACT_Schedule.ToolTipText = "New Activity"
        '
        'mnuEdit1
        '
        Me.mnuEdit1.DropDownButtonStyle = Janus.Windows.UI.CommandBars.DropDownButtonStyle.DropDown
        Me.mnuEdit1.Key = "mnuEdit"
        Me.mnuEdit1.Name = "mnuEdit1"
        '
        'ACT_Clear_multiple_activities2
        '
        Me.ACT_Clear_multiple_activities2.ImageKey = "tb_clear.png"
        Me.ACT_Clear_multiple_activities2.Key = "mnuClose"
        Me.ACT_Clear_multiple_activities2.Name = "ACT_Clear_multiple_activities2"
        '
        'mnuDelete1
        '
        Me.mnuDelete1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuDelete1.Key = "mnuDelete"
        Me.mnuDelete1.Name = "mnuDelete1"
        '
        'Separator22
        '
        Me.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator22.Key = "Separator"
        Me.Separator22.Name = "Separator22"
        '
        'mnuMapIt2
        '
        Me.mnuMapIt2.Key = "mnuMapIt"
        Me.mnuMapIt2.Name = "mnuMapIt2"
        '
        'mnuDocuments1
        '
        Me.mnuDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuDocuments1.Key = "mnuDocuments"
        Me.mnuDocuments1.Name = "mnuDocuments1"
        '
        'EXPORT2EXCEL2
        '
        Me.EXPORT2EXCEL2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.EXPORT2EXCEL2.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL2.Name = "EXPORT2EXCEL2"
        Me.EXPORT2EXCEL2.Text = "Excel"
        '
        'Separator37
        '
        Me.Separator37.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator37.Key = "Separator"
        Me.Separator37.Name = "Separator37"
        '
        'mnuColor1
        '
        Me.mnuColor1.Key = "mnuColor"
        Me.mnuColor1.Name = "mnuColor1"
        '
        'mnuColumns1
        '
        Me.mnuColumns1.DropDownButtonStyle = Janus.Windows.UI.CommandBars.DropDownButtonStyle.DropDown
        Me.mnuColumns1.Key = "mnuColumns"
        Me.mnuColumns1.Name = "mnuColumns1"
        '
        'Separator17
        '
        Me.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator17.Key = "Separator"
        Me.Separator17.Name = "Separator17"
        '
        'mnuQuery1
        '
        Me.mnuQuery1.Key = "mnuQuery"
        Me.mnuQuery1.Name = "mnuQuery1"
        '
        'GROUPBY2
        '
        Me.GROUPBY2.Key = "GROUPBY"
        Me.GROUPBY2.Name = "GROUPBY2"
        Me.GROUPBY2.Text = "Group"
        '
        'mnuOptions1
        '
        Me.mnuOptions1.Key = "mnuOptions"
        Me.mnuOptions1.Name = "mnuOptions1"
        '
        'Separator24
        '
        Me.Separator24.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator24.Key = "Separator"
        Me.Separator24.Name = "Separator24"
        '
        'PRINT2
        '
        Me.PRINT2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.PRINT2.Key = "PRINT"
        Me.PRINT2.Name = "PRINT2"
        '
        'REFRESHTASKS1
        '
        Me.REFRESHTASKS1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.REFRESHTASKS1.Key = "REFRESHTASKS"
        Me.REFRESHTASKS1.Name = "REFRESHTASKS1"
        '
        'mnuHelp1
        '
        Me.mnuHelp1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuHelp1.Key = "mnuHelp"
        Me.mnuHelp1.Name = "mnuHelp1"
        '
        'mnuColor2
        '
        Me.mnuColor2.ImageKey = "tb_paintbrush.png"
        Me.mnuColor2.Key = "mnuColor"
        Me.mnuColor2.Name = "mnuColor2"
        Me.mnuColor2.Text = "Color"
        '
        'mnuCOLOR
        '
        Me.mnuCOLOR.CommandType = Janus.Windows.UI.CommandBars.CommandType.ColorPickerCommand
        Me.mnuCOLOR.ControlValue = System.Drawing.Color.Black
        Me.mnuCOLOR.ImageKey = "tb_paintbrush.png"
        Me.mnuCOLOR.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuCOLOR.Key = "COLOR"
        Me.mnuCOLOR.Name = "mnuCOLOR"
        Me.mnuCOLOR.Text = "Current Row Only"
        Me.mnuCOLOR.ToolTipText = "Apply Color"
        '
        'mnuRefreshTasks
        '
        Me.mnuRefreshTasks.ImageKey = "tb_Refresh.png"
        Me.mnuRefreshTasks.Key = "REFRESHTASKS"
        Me.mnuRefreshTasks.Name = "mnuRefreshTasks"
        Me.mnuRefreshTasks.Text = "Refresh"
        Me.mnuRefreshTasks.ToolTipText = "Refresh"
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "tb_Print.png"
        Me.mnuPrint.Key = "PRINT"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print List"
        '
        'mnuExport
        '
        Me.mnuExport.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPORT2EXCEL1, Me.EXPORT2EXCELCOLOR1, Me.Separator7, Me.EXPORT2OTHER1})
        Me.mnuExport.Key = "Export"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export"
        Me.mnuExport.ToolTipText = "Export"
        '
        'EXPORT2EXCEL1
        '
        Me.EXPORT2EXCEL1.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL1.Name = "EXPORT2EXCEL1"
        '
        'EXPORT2EXCELCOLOR1
        '
        Me.EXPORT2EXCELCOLOR1.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR1.Name = "EXPORT2EXCELCOLOR1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'EXPORT2OTHER1
        '
        Me.EXPORT2OTHER1.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER1.Name = "EXPORT2OTHER1"
        '
        'mnuFilter
        '
        Me.mnuFilter.Key = "FILTER"
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Text = "Filter..."
        Me.mnuFilter.ToolTipText = "Filter"
        '
        'mnuFilterOff
        '
        Me.mnuFilterOff.Key = "FILTEROFF"
        Me.mnuFilterOff.Name = "mnuFilterOff"
        Me.mnuFilterOff.Text = "Filter Off"
        Me.mnuFilterOff.ToolTipText = "Turn Filter Off"
        '
        'mnuTaskRules
        '
        Me.mnuTaskRules.ImageKey = "tb_paintbrush.png"
        Me.mnuTaskRules.Key = "TASKRULES"
        Me.mnuTaskRules.Name = "mnuTaskRules"
        Me.mnuTaskRules.Text = "Task Rules..."
        Me.mnuTaskRules.ToolTipText = "Task Rules"
        '
        'mnuColorRules
        '
        Me.mnuColorRules.ImageKey = "tb_paintbrush.png"
        Me.mnuColorRules.Key = "COLORRULES"
        Me.mnuColorRules.Name = "mnuColorRules"
        Me.mnuColorRules.Text = "Color Rules"
        Me.mnuColorRules.ToolTipText = "Design Color Rules..."
        '
        'mnuOptions
        '
        Me.mnuOptions.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuACT_TagMode1, Me.mnuACT_editMode1, Me.Separator48, Me.HEADER1, Me.APPEARENCE1, Me.Separator6, Me.mnuACT_viewCardStyle3, Me.Separator49, Me.mnuACT_ExportTo2, Me.EXPORT2EXCEL4})
        Me.mnuOptions.ImageKey = "tb_Design.png"
        Me.mnuOptions.Key = "OPTIONS"
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Text = "Grid Options..."
        Me.mnuOptions.ToolTipText = "Options"
        '
        'mnuACT_TagMode1
        '
        Me.mnuACT_TagMode1.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode1.Name = "mnuACT_TagMode1"
        '
        'mnuACT_editMode1
        '
        Me.mnuACT_editMode1.Key = "mnuACT_editMode"
        Me.mnuACT_editMode1.Name = "mnuACT_editMode1"
        '
        'Separator48
        '
        Me.Separator48.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator48.Key = "Separator"
        Me.Separator48.Name = "Separator48"
        '
        'HEADER1
        '
        Me.HEADER1.Key = "HEADER"
        Me.HEADER1.Name = "HEADER1"
        '
        'APPEARENCE1
        '
        Me.APPEARENCE1.Key = "APPEARENCE"
        Me.APPEARENCE1.Name = "APPEARENCE1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuACT_viewCardStyle3
        '
        Me.mnuACT_viewCardStyle3.Key = "mnuACT_viewCardStyle"
        Me.mnuACT_viewCardStyle3.Name = "mnuACT_viewCardStyle3"
        '
        'Separator49
        '
        Me.Separator49.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator49.Key = "Separator"
        Me.Separator49.Name = "Separator49"
        '
        'mnuACT_ExportTo2
        '
        Me.mnuACT_ExportTo2.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo2.Name = "mnuACT_ExportTo2"
        '
        'EXPORT2EXCEL4
        '
        Me.EXPORT2EXCEL4.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL4.Name = "EXPORT2EXCEL4"
        '
        'mnuHelp
        '
        Me.mnuHelp.ImageKey = "tb_help.png"
        Me.mnuHelp.Key = "HELP"
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Open Help..."
        Me.mnuHelp.ToolTipText = "Open Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.ImageKey = "tb_help.png"
        Me.mnuAbout.Key = "ABOUT"
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "About..."
        Me.mnuAbout.ToolTipText = "Open About"
        '
        'mnuSort
        '
        Me.mnuSort.ImageKey = "tb_sort_ascending.png"
        Me.mnuSort.Key = "SORT"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        Me.mnuSort.ToolTipText = "Open Sort"
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageKey = "tb_Group.png"
        Me.mnuGroupBy.Key = "GROUPBY"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By..."
        Me.mnuGroupBy.ToolTipText = "Open Group By"
        '
        'mnuHeader
        '
        Me.mnuHeader.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.mnuHeader.ImageIndex = 37
        Me.mnuHeader.Key = "HEADER"
        Me.mnuHeader.Name = "mnuHeader"
        Me.mnuHeader.Text = "Show Header"
        Me.mnuHeader.ToolTipText = "Hide/Show Header"
        '
        'mnuAppearance
        '
        Me.mnuAppearance.Key = "APPEARENCE"
        Me.mnuAppearance.Name = "mnuAppearance"
        Me.mnuAppearance.Text = "Appearances.."
        Me.mnuAppearance.ToolTipText = "Change List Appearances"
        '
        'mnuExpandCollapse
        '
        Me.mnuExpandCollapse.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPAND1, Me.COLLAPSE1})
        Me.mnuExpandCollapse.Key = "EXPANDCOLLAPSE"
        Me.mnuExpandCollapse.Name = "mnuExpandCollapse"
        Me.mnuExpandCollapse.Text = "Expand / Collapse"
        '
        'EXPAND1
        '
        Me.EXPAND1.Key = "EXPAND"
        Me.EXPAND1.Name = "EXPAND1"
        '
        'COLLAPSE1
        '
        Me.COLLAPSE1.Key = "COLLAPSE"
        Me.COLLAPSE1.Name = "COLLAPSE1"
        '
        'mnuExpand
        '
        Me.mnuExpand.ImageKey = "tb_Expand.png"
        Me.mnuExpand.Key = "EXPAND"
        Me.mnuExpand.Name = "mnuExpand"
        Me.mnuExpand.Text = "Expand All"
        Me.mnuExpand.ToolTipText = "Expand All Groups"
        '
        'mnuCollapse
        '
        Me.mnuCollapse.ImageKey = "tb_Collpase.png"
        Me.mnuCollapse.Key = "COLLAPSE"
        Me.mnuCollapse.Name = "mnuCollapse"
        Me.mnuCollapse.Text = "Collapse All"
        Me.mnuCollapse.ToolTipText = "Collapse All Groups"
        '
        'mnuExport2Excel
        '
        Me.mnuExport2Excel.ImageKey = "tb_Export.png"
        Me.mnuExport2Excel.Key = "EXPORT2EXCEL"
        Me.mnuExport2Excel.Name = "mnuExport2Excel"
        Me.mnuExport2Excel.Text = "To Excel"
        Me.mnuExport2Excel.ToolTipText = "Export to Excel"
        '
        'mnuExport2ExcelColor
        '
        Me.mnuExport2ExcelColor.ImageKey = "tb_Export.png"
        Me.mnuExport2ExcelColor.Key = "EXPORT2EXCELCOLOR"
        Me.mnuExport2ExcelColor.Name = "mnuExport2ExcelColor"
        Me.mnuExport2ExcelColor.Text = "To Excel with Color"
        Me.mnuExport2ExcelColor.ToolTipText = "Export to Excel with Color"
        '
        'mnuExport2Other
        '
        Me.mnuExport2Other.Key = "EXPORT2OTHER"
        Me.mnuExport2Other.Name = "mnuExport2Other"
        Me.mnuExport2Other.Text = "Select Format"
        Me.mnuExport2Other.ToolTipText = "Export to other"
        '
        'mnuResetPanels
        '
        Me.mnuResetPanels.Key = "RESETPANELS"
        Me.mnuResetPanels.Name = "mnuResetPanels"
        Me.mnuResetPanels.Text = "Reset Panels"
        Me.mnuResetPanels.ToolTipText = "Reset the Panels"
        '
        'mnuACT_Schedule
        '
        Me.mnuACT_Schedule.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_Schedule_Call1, Me.ACT_Schedule_Meeting1, Me.ACT_Schedule_todo1, Me.ACT_Schedule_other1})
        Me.mnuACT_Schedule.ImageKey = "tb_New.png"
        Me.mnuACT_Schedule.Key = "ACT_Schedule"
        Me.mnuACT_Schedule.Name = "mnuACT_Schedule"
        Me.mnuACT_Schedule.Text = "Schedule"
        '
        'ACT_Schedule_Call1
        '
        Me.ACT_Schedule_Call1.Key = "ACT_Schedule_Call"
        Me.ACT_Schedule_Call1.Name = "ACT_Schedule_Call1"
        '
        'ACT_Schedule_Meeting1
        '
        Me.ACT_Schedule_Meeting1.Key = "ACT_Schedule_Meeting"
        Me.ACT_Schedule_Meeting1.Name = "ACT_Schedule_Meeting1"
        '
        'ACT_Schedule_todo1
        '
        Me.ACT_Schedule_todo1.Key = "ACT_Schedule_todo"
        Me.ACT_Schedule_todo1.Name = "ACT_Schedule_todo1"
        '
        'ACT_Schedule_other1
        '
        Me.ACT_Schedule_other1.Key = "ACT_Schedule_other"
        Me.ACT_Schedule_other1.Name = "ACT_Schedule_other1"
        '
        'mnuACT_Schedule_Series
        '
        Me.mnuACT_Schedule_Series.Key = "ACT_Schedule_Series"
        Me.mnuACT_Schedule_Series.Name = "mnuACT_Schedule_Series"
        Me.mnuACT_Schedule_Series.Text = "Series..."
        '
        'mnuACT_Schedule_Call
        '
        Me.mnuACT_Schedule_Call.Key = "ACT_Schedule_Call"
        Me.mnuACT_Schedule_Call.Name = "mnuACT_Schedule_Call"
        Me.mnuACT_Schedule_Call.Text = "Call..."
        Me.mnuACT_Schedule_Call.ToolTipText = "Schedule Call"
        '
        'mnuACT_Schedule_Meeting
        '
        Me.mnuACT_Schedule_Meeting.Key = "ACT_Schedule_Meeting"
        Me.mnuACT_Schedule_Meeting.Name = "mnuACT_Schedule_Meeting"
        Me.mnuACT_Schedule_Meeting.Text = "Meeting..."
        Me.mnuACT_Schedule_Meeting.ToolTipText = "Schedule Meeting"
        '
        'mnuACT_Schedule_todo
        '
        Me.mnuACT_Schedule_todo.Key = "ACT_Schedule_todo"
        Me.mnuACT_Schedule_todo.Name = "mnuACT_Schedule_todo"
        Me.mnuACT_Schedule_todo.Text = "To-Do..."
        Me.mnuACT_Schedule_todo.ToolTipText = "Schedule To-Do"
        '
        'mnuACT_Schedule_other
        '
        Me.mnuACT_Schedule_other.Key = "ACT_Schedule_other"
        Me.mnuACT_Schedule_other.Name = "mnuACT_Schedule_other"
        Me.mnuACT_Schedule_other.Text = "Other..."
        Me.mnuACT_Schedule_other.ToolTipText = "Schedule Other"
        '
        'mnuACT_Reschedule
        '
        Me.mnuACT_Reschedule.Key = "ACT_Reschedule"
        Me.mnuACT_Reschedule.Name = "mnuACT_Reschedule"
        Me.mnuACT_Reschedule.Text = "Reschedule Activity..."
        Me.mnuACT_Reschedule.ToolTipText = "Reschedule Activities"
        '
        'mnuACT_ViewDetails
        '
        Me.mnuACT_ViewDetails.Key = "ACT_ViewDetails"
        Me.mnuACT_ViewDetails.Name = "mnuACT_ViewDetails"
        Me.mnuACT_ViewDetails.Text = "View Details..."
        Me.mnuACT_ViewDetails.ToolTipText = "View Activity Details"
        '
        'mnuACT_Send_activity_email
        '
        Me.mnuACT_Send_activity_email.Key = "ACT_Send_activity_email"
        Me.mnuACT_Send_activity_email.Name = "mnuACT_Send_activity_email"
        Me.mnuACT_Send_activity_email.Text = "Send Activity E-mail..."
        Me.mnuACT_Send_activity_email.ToolTipText = "Send Activity E-mail"
        '
        'mnuClose
        '
        Me.mnuClose.Key = "mnuClose"
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Text = "Clear"
        Me.mnuClose.ToolTipText = "Close"
        '
        'mnuErase
        '
        Me.mnuErase.Key = "mnuErase"
        Me.mnuErase.Name = "mnuErase"
        Me.mnuErase.Text = "Erase"
        Me.mnuErase.ToolTipText = "Erase Multiple Activities"
        '
        'mnuACT_Goto_contact
        '
        Me.mnuACT_Goto_contact.Key = "ACT_Goto_contact"
        Me.mnuACT_Goto_contact.Name = "mnuACT_Goto_contact"
        Me.mnuACT_Goto_contact.Text = "Go To Contact"
        Me.mnuACT_Goto_contact.ToolTipText = "Go To Contact"
        '
        'mnuACT_Create_lookup
        '
        Me.mnuACT_Create_lookup.ImageKey = "tb_Find.png"
        Me.mnuACT_Create_lookup.Key = "ACT_Create_lookup"
        Me.mnuACT_Create_lookup.Name = "mnuACT_Create_lookup"
        Me.mnuACT_Create_lookup.Text = "Create Lookup"
        Me.mnuACT_Create_lookup.ToolTipText = "Create Lookup"
        '
        'mnuACT_Filter_Task_list
        '
        Me.mnuACT_Filter_Task_list.Key = "ACT_Filter_Task_list"
        Me.mnuACT_Filter_Task_list.Name = "mnuACT_Filter_Task_list"
        Me.mnuACT_Filter_Task_list.Text = "Filter Task List..."
        Me.mnuACT_Filter_Task_list.ToolTipText = "Filter Task List..."
        '
        'mnuACT_Customize_columns
        '
        Me.mnuACT_Customize_columns.ImageKey = "tb_Fields.png"
        Me.mnuACT_Customize_columns.Key = "ACT_Customize_columns"
        Me.mnuACT_Customize_columns.Name = "mnuACT_Customize_columns"
        Me.mnuACT_Customize_columns.Text = "Customize Columns..."
        Me.mnuACT_Customize_columns.ToolTipText = "Customize Columns..."
        '
        'mnuACT_Print_task_list
        '
        Me.mnuACT_Print_task_list.ImageKey = "tb_Print.png"
        Me.mnuACT_Print_task_list.Key = "ACT_Print_task_list"
        Me.mnuACT_Print_task_list.Name = "mnuACT_Print_task_list"
        Me.mnuACT_Print_task_list.Text = "Print Task List..."
        Me.mnuACT_Print_task_list.ToolTipText = "Print Task List..."
        '
        'mnuACT_ReAssignUser
        '
        Me.mnuACT_ReAssignUser.Key = "ACT_ReAssignUser"
        Me.mnuACT_ReAssignUser.Name = "mnuACT_ReAssignUser"
        Me.mnuACT_ReAssignUser.Text = "Reassign Users..."
        Me.mnuACT_ReAssignUser.ToolTipText = "Reassign Users..."
        '
        'mnuACT_TLP_Help
        '
        Me.mnuACT_TLP_Help.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.HELP2, Me.RESETPANELS2, Me.Separator14, Me.ABOUT2})
        Me.mnuACT_TLP_Help.ImageKey = "tb_help.png"
        Me.mnuACT_TLP_Help.Key = "ACT_Help"
        Me.mnuACT_TLP_Help.Name = "mnuACT_TLP_Help"
        Me.mnuACT_TLP_Help.Text = "Help for Task List Plus"
        Me.mnuACT_TLP_Help.ToolTipText = "Help for Task List Plus"
        '
        'HELP2
        '
        Me.HELP2.Key = "HELP"
        Me.HELP2.Name = "HELP2"
        '
        'RESETPANELS2
        '
        Me.RESETPANELS2.Key = "RESETPANELS"
        Me.RESETPANELS2.Name = "RESETPANELS2"
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'ABOUT2
        '
        Me.ABOUT2.Key = "ABOUT"
        Me.ABOUT2.Name = "ABOUT2"
        '
        'Reschedule_Calendar
        '
        Me.Reschedule_Calendar.CommandType = Janus.Windows.UI.CommandBars.CommandType.DateTimePickerCommand
        Me.Reschedule_Calendar.Key = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Name = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Text = "Reschedule"
        Me.Reschedule_Calendar.ToolTipText = "Reschedule"
        '
        'mnuACT_editMode
        '
        Me.mnuACT_editMode.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.mnuACT_editMode.Key = "mnuACT_editMode"
        Me.mnuACT_editMode.Name = "mnuACT_editMode"
        Me.mnuACT_editMode.Text = "Edit Mode"
        '
        'mnuACT_TagMode
        '
        Me.mnuACT_TagMode.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.mnuACT_TagMode.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode.Name = "mnuACT_TagMode"
        Me.mnuACT_TagMode.Text = "Tag Mode"
        '
        'mnuACT_ExportTo
        '
        Me.mnuACT_ExportTo.ImageKey = "tb_Export.png"
        Me.mnuACT_ExportTo.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Name = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Text = "Export To..."
        Me.mnuACT_ExportTo.ToolTipText = "Export To..."
        '
        'mnuACT_viewCardStyle
        '
        Me.mnuACT_viewCardStyle.Key = "mnuACT_viewCardStyle"
        Me.mnuACT_viewCardStyle.Name = "mnuACT_viewCardStyle"
        Me.mnuACT_viewCardStyle.Text = "Card Style"
        '
        'mnuACT_viewToolbar
        '
        Me.mnuACT_viewToolbar.Key = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar.Name = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar.Text = "Hide Toolbar"
        '
        'mnuACT_viewFilterPanel
        '
        Me.mnuACT_viewFilterPanel.Key = "mnuACT_viewFilterPanel"
        Me.mnuACT_viewFilterPanel.Name = "mnuACT_viewFilterPanel"
        Me.mnuACT_viewFilterPanel.Text = "Hide Filters Panels"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'mnuSelectMultiple
        '
        Me.mnuSelectMultiple.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Name = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Text = "Select Multiples..."
        '
        'mnuSelectorRefresh
        '
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
        '
        'mnuChange
        '
        Me.mnuChange.Key = "mnuChange"
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.Text = "Change Values..."
        Me.mnuChange.ToolTipText = "Change Values..."
        '
        'MnuChangePriority
        '
        Me.MnuChangePriority.Key = "mnuChangePriority"
        Me.MnuChangePriority.Name = "MnuChangePriority"
        Me.MnuChangePriority.Text = "Priority..."
        '
        'mnuChangeType
        '
        Me.mnuChangeType.Key = "mnuChangeType"
        Me.mnuChangeType.Name = "mnuChangeType"
        Me.mnuChangeType.Text = "Type..."
        '
        'mnuChangeRegarding
        '
        Me.mnuChangeRegarding.Key = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Name = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Text = "Regarding..."
        '
        'mnuFilter2
        '
        Me.mnuFilter2.Key = "mnuFilter"
        Me.mnuFilter2.Name = "mnuFilter2"
        Me.mnuFilter2.Text = "Filter"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.ImageKey = "tb_sort_descending.png"
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.ImageKey = "tb_sort_ascending.png"
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        '
        'mnuColumnsBestFit
        '
        Me.mnuColumnsBestFit.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Name = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Text = "Best Fit"
        '
        'mnuColumnsBestFitAll
        '
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Best Fit All"
        '
        'mnuColumnsAutoFit
        '
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Auto Fit (No SCroll)"
        '
        'mnuColumnsFrozen
        '
        Me.mnuColumnsFrozen.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Name = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Text = "Freeze Column"
        '
        'mnuColumnEditDetails
        '
        Me.mnuColumnEditDetails.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Name = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Text = "Edit Column"
        '
        'mnuACT_Create_lookupReveresed
        '
        Me.mnuACT_Create_lookupReveresed.Key = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Name = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Text = "Create Lookup Reversed"
        '
        'mnuColumnsAddNew
        '
        Me.mnuColumnsAddNew.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Name = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Text = "Add Column..."
        '
        'mnuDocuments
        '
        Me.mnuDocuments.ImageKey = "tb_Word.png"
        Me.mnuDocuments.Key = "mnuDocuments"
        Me.mnuDocuments.Name = "mnuDocuments"
        Me.mnuDocuments.Text = "Document"
        '
        'mnuDocumentCreate
        '
        Me.mnuDocumentCreate.Key = "mnuDocumentCreate"
        Me.mnuDocumentCreate.Name = "mnuDocumentCreate"
        Me.mnuDocumentCreate.Text = "Create"
        '
        'mnuDocumentEmail
        '
        Me.mnuDocumentEmail.Key = "mnuDocumentEmail"
        Me.mnuDocumentEmail.Name = "mnuDocumentEmail"
        Me.mnuDocumentEmail.Text = "Email"
        '
        'mnuDocumentsAdd
        '
        Me.mnuDocumentsAdd.Key = "mnuDocumentsAdd"
        Me.mnuDocumentsAdd.Name = "mnuDocumentsAdd"
        Me.mnuDocumentsAdd.Text = "Add Template..."
        '
        'mnuDocumentsOpen
        '
        Me.mnuDocumentsOpen.Key = "mnuDocumentsOpen"
        Me.mnuDocumentsOpen.Name = "mnuDocumentsOpen"
        Me.mnuDocumentsOpen.Text = "Template..."
        '
        'mnuModes
        '
        Me.mnuModes.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEditMode, Me.mnuTagMode})
        Me.mnuModes.Key = "mnuModes"
        Me.mnuModes.Name = "mnuModes"
        Me.mnuModes.Text = "Modes"
        '
        'mnuEditMode
        '
        Me.mnuEditMode.Key = "mnuACT_editMode"
        Me.mnuEditMode.Name = "mnuEditMode"
        '
        'mnuTagMode
        '
        Me.mnuTagMode.Key = "mnuACT_TagMode"
        Me.mnuTagMode.Name = "mnuTagMode"
        '
        'mnuQuery
        '
        Me.mnuQuery.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuQueryNew1, Me.mnuQuerySave1, Me.Separator38, Me.mnuQueryFilterRow1, Me.Separator39, Me.mnuQueryManage1, Me.mnuQueryClear1})
        Me.mnuQuery.ImageKey = "tb_Query16.png"
        Me.mnuQuery.Key = "mnuQuery"
        Me.mnuQuery.Name = "mnuQuery"
        Me.mnuQuery.Text = "Query"
        '
        'mnuQueryNew1
        '
        Me.mnuQueryNew1.Key = "mnuQueryNew"
        Me.mnuQueryNew1.Name = "mnuQueryNew1"
        '
        'mnuQuerySave1
        '
        Me.mnuQuerySave1.Key = "mnuQuerySave"
        Me.mnuQuerySave1.Name = "mnuQuerySave1"
        '
        'Separator38
        '
        Me.Separator38.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator38.Key = "Separator"
        Me.Separator38.Name = "Separator38"
        '
        'mnuQueryFilterRow1
        '
        Me.mnuQueryFilterRow1.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow1.Name = "mnuQueryFilterRow1"
        '
        'Separator39
        '
        Me.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator39.Key = "Separator"
        Me.Separator39.Name = "Separator39"
        '
        'mnuQueryManage1
        '
        Me.mnuQueryManage1.Key = "mnuQueryManage"
        Me.mnuQueryManage1.Name = "mnuQueryManage1"
        '
        'mnuQueryClear1
        '
        Me.mnuQueryClear1.Key = "mnuQueryClear"
        Me.mnuQueryClear1.Name = "mnuQueryClear1"
        '
        'mnuQueryNew
        '
        Me.mnuQueryNew.Key = "mnuQueryNew"
        Me.mnuQueryNew.Name = "mnuQueryNew"
        Me.mnuQueryNew.Text = "Show/Hide Query"
        '
        'mnuQuerySave
        '
        Me.mnuQuerySave.ImageKey = "tb_Save.png"
        Me.mnuQuerySave.Key = "mnuQuerySave"
        Me.mnuQuerySave.Name = "mnuQuerySave"
        Me.mnuQuerySave.Text = "Save Query..."
        '
        'mnuQueryFilterRow
        '
        Me.mnuQueryFilterRow.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Name = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Text = "Filter Row"
        '
        'mnuQueryManage
        '
        Me.mnuQueryManage.Key = "mnuQueryManage"
        Me.mnuQueryManage.Name = "mnuQueryManage"
        Me.mnuQueryManage.Text = "Manage Queries..."
        '
        'mnuQueryClear
        '
        Me.mnuQueryClear.Key = "mnuQueryClear"
        Me.mnuQueryClear.Name = "mnuQueryClear"
        Me.mnuQueryClear.Text = "Clear Query"
        '
        'mnuColumns2
        '
        Me.mnuColumns2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColumnSetNew1, Me.mnuColumnSetSave1, Me.Separator41, Me.mnuColumnsCustomize1, Me.Separator42, Me.mnuColumnSetManager1})
        Me.mnuColumns2.DropDownButtonStyle = Janus.Windows.UI.CommandBars.DropDownButtonStyle.DropDown
        Me.mnuColumns2.ImageKey = "tb_Fields.png"
        Me.mnuColumns2.Key = "mnuColumns"
        Me.mnuColumns2.Name = "mnuColumns2"
        Me.mnuColumns2.Text = "Columns"
        '
        'mnuColumnSetNew1
        '
        Me.mnuColumnSetNew1.Key = "mnuColumnSetNew"
        Me.mnuColumnSetNew1.Name = "mnuColumnSetNew1"
        '
        'mnuColumnSetSave1
        '
        Me.mnuColumnSetSave1.Key = "mnuColumnSetSave"
        Me.mnuColumnSetSave1.Name = "mnuColumnSetSave1"
        '
        'Separator41
        '
        Me.Separator41.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator41.Key = "Separator"
        Me.Separator41.Name = "Separator41"
        '
        'mnuColumnsCustomize1
        '
        Me.mnuColumnsCustomize1.Key = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize1.Name = "mnuColumnsCustomize1"
        '
        'Separator42
        '
        Me.Separator42.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator42.Key = "Separator"
        Me.Separator42.Name = "Separator42"
        '
        'mnuColumnSetManager1
        '
        Me.mnuColumnSetManager1.Key = "mnuColumnSetManager"
        Me.mnuColumnSetManager1.Name = "mnuColumnSetManager1"
        '
        'mnuColumnSetNew
        '
        Me.mnuColumnSetNew.Key = "mnuColumnSetNew"
        Me.mnuColumnSetNew.Name = "mnuColumnSetNew"
        Me.mnuColumnSetNew.Text = "New Column Set .."
        '
        'mnuColumnSetSave
        '
        Me.mnuColumnSetSave.ImageKey = "tb_Save.png"
        Me.mnuColumnSetSave.Key = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Name = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Text = "Save Column Set"
        '
        'mnuColumnsCustomize
        '
        Me.mnuColumnsCustomize.ImageKey = "tb_Fields.png"
        Me.mnuColumnsCustomize.Key = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize.Name = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize.Text = "Customize Columns..."
        '
        'mnuColumnSetManager
        '
        Me.mnuColumnSetManager.Key = "mnuColumnSetManager"
        Me.mnuColumnSetManager.Name = "mnuColumnSetManager"
        Me.mnuColumnSetManager.Text = "Manager Column Sets..."
        '
        'mnuOptions2
        '
        Me.mnuOptions2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuACT_editMode2, Me.mnuACT_TagMode2, Me.Separator30, Me.HEADER4, Me.APPEARENCE4, Me.Separator44, Me.mnuACT_viewToolbar2, Me.mnuACT_viewFilterPanel2, Me.Separator18, Me.mnuACT_ExportTo1, Me.Separator45, Me.mnuACT_viewCardStyle2, Me.RESETPANELS4})
        Me.mnuOptions2.ImageKey = "tb_Design.png"
        Me.mnuOptions2.Key = "mnuOptions"
        Me.mnuOptions2.Name = "mnuOptions2"
        Me.mnuOptions2.Text = "Options"
        '
        'mnuACT_editMode2
        '
        Me.mnuACT_editMode2.Key = "mnuACT_editMode"
        Me.mnuACT_editMode2.Name = "mnuACT_editMode2"
        '
        'mnuACT_TagMode2
        '
        Me.mnuACT_TagMode2.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode2.Name = "mnuACT_TagMode2"
        '
        'Separator30
        '
        Me.Separator30.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator30.Key = "Separator"
        Me.Separator30.Name = "Separator30"
        '
        'HEADER4
        '
        Me.HEADER4.Key = "HEADER"
        Me.HEADER4.Name = "HEADER4"
        '
        'APPEARENCE4
        '
        Me.APPEARENCE4.Key = "APPEARENCE"
        Me.APPEARENCE4.Name = "APPEARENCE4"
        '
        'Separator44
        '
        Me.Separator44.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator44.Key = "Separator"
        Me.Separator44.Name = "Separator44"
        '
        'mnuACT_viewToolbar2
        '
        Me.mnuACT_viewToolbar2.Key = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar2.Name = "mnuACT_viewToolbar2"
        '
        'mnuACT_viewFilterPanel2
        '
        Me.mnuACT_viewFilterPanel2.Key = "mnuACT_viewFilterPanel"
        Me.mnuACT_viewFilterPanel2.Name = "mnuACT_viewFilterPanel2"
        '
        'Separator18
        '
        Me.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator18.Key = "Separator"
        Me.Separator18.Name = "Separator18"
        '
        'mnuACT_ExportTo1
        '
        Me.mnuACT_ExportTo1.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo1.Name = "mnuACT_ExportTo1"
        '
        'Separator45
        '
        Me.Separator45.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator45.Key = "Separator"
        Me.Separator45.Name = "Separator45"
        '
        'mnuACT_viewCardStyle2
        '
        Me.mnuACT_viewCardStyle2.Key = "mnuACT_viewCardStyle"
        Me.mnuACT_viewCardStyle2.Name = "mnuACT_viewCardStyle2"
        '
        'RESETPANELS4
        '
        Me.RESETPANELS4.Key = "RESETPANELS"
        Me.RESETPANELS4.Name = "RESETPANELS4"
        '
        'mnuHelp2
        '
        Me.mnuHelp2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuHelpInteractive1, Me.mnuHelpPDF1, Me.Separator21, Me.mnuHelpForum1, Me.Separator47, Me.mnuAbout1})
        Me.mnuHelp2.ImageKey = "tb_help.png"
        Me.mnuHelp2.Key = "mnuHelp"
        Me.mnuHelp2.Name = "mnuHelp2"
        Me.mnuHelp2.Text = "Help"
        '
        'mnuHelpInteractive1
        '
        Me.mnuHelpInteractive1.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive1.Name = "mnuHelpInteractive1"
        '
        'mnuHelpPDF1
        '
        Me.mnuHelpPDF1.Key = "mnuHelpPDF"
        Me.mnuHelpPDF1.Name = "mnuHelpPDF1"
        '
        'Separator21
        '
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        '
        'mnuHelpForum1
        '
        Me.mnuHelpForum1.Key = "mnuHelpForum"
        Me.mnuHelpForum1.Name = "mnuHelpForum1"
        '
        'Separator47
        '
        Me.Separator47.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator47.Key = "Separator"
        Me.Separator47.Name = "Separator47"
        '
        'mnuAbout1
        '
        Me.mnuAbout1.Key = "mnuAbout"
        Me.mnuAbout1.Name = "mnuAbout1"
        '
        'mnuHelpInteractive
        '
        Me.mnuHelpInteractive.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Name = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Text = "Open On-Line Help..."
        '
        'mnuHelpPDF
        '
        Me.mnuHelpPDF.Key = "mnuHelpPDF"
        Me.mnuHelpPDF.Name = "mnuHelpPDF"
        Me.mnuHelpPDF.Text = "Open PDF Help..."
        '
        'mnuHelpForum
        '
        Me.mnuHelpForum.Key = "mnuHelpForum"
        Me.mnuHelpForum.Name = "mnuHelpForum"
        Me.mnuHelpForum.Text = "Open Community Forum..."
        '
        'mnuAbout2
        '
        Me.mnuAbout2.ImageKey = "tb_help.png"
        Me.mnuAbout2.Key = "mnuAbout"
        Me.mnuAbout2.Name = "mnuAbout2"
        Me.mnuAbout2.Text = "About..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_ViewDetails1, Me.Separator11, Me.ACT_Reschedule1, Me.ACT_ReAssignUser1, Me.Separator16, Me.mnuChange1})
        Me.mnuEdit.ImageKey = "tb_Edit.png"
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        '
        'ACT_ViewDetails1
        '
        Me.ACT_ViewDetails1.Key = "ACT_ViewDetails"
        Me.ACT_ViewDetails1.Name = "ACT_ViewDetails1"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'ACT_Reschedule1
        '
        Me.ACT_Reschedule1.Key = "ACT_Reschedule"
        Me.ACT_Reschedule1.Name = "ACT_Reschedule1"
        '
        'ACT_ReAssignUser1
        '
        Me.ACT_ReAssignUser1.Key = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser1.Name = "ACT_ReAssignUser1"
        '
        'Separator16
        '
        Me.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator16.Key = "Separator"
        Me.Separator16.Name = "Separator16"
        '
        'mnuChange1
        '
        Me.mnuChange1.Key = "mnuChange"
        Me.mnuChange1.Name = "mnuChange1"
        '
        'mnuDelete
        '
        Me.mnuDelete.ImageKey = "tb_Delete.png"
        Me.mnuDelete.Key = "mnuDelete"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "Delete"
        '
        'mnuAttachto
        '
        Me.mnuAttachto.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAttachToProject1, Me.mnuAttachtoUnattach1, Me.Separator19, Me.mnuAttachToContacts1, Me.mnuAttachToCompanies1, Me.mnuAttachToGroups1})
        Me.mnuAttachto.Key = "mnuAttachto"
        Me.mnuAttachto.Name = "mnuAttachto"
        Me.mnuAttachto.Text = "Attach to"
        '
        'mnuAttachToProject1
        '
        Me.mnuAttachToProject1.Key = "mnuAttachToProject"
        Me.mnuAttachToProject1.Name = "mnuAttachToProject1"
        '
        'mnuAttachtoUnattach1
        '
        Me.mnuAttachtoUnattach1.Key = "mnuAttachtoUnattach"
        Me.mnuAttachtoUnattach1.Name = "mnuAttachtoUnattach1"
        '
        'Separator19
        '
        Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator19.Key = "Separator"
        Me.Separator19.Name = "Separator19"
        '
        'mnuAttachToContacts1
        '
        Me.mnuAttachToContacts1.Key = "mnuAttachToContact"
        Me.mnuAttachToContacts1.Name = "mnuAttachToContacts1"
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
        'mnuAttachToContact
        '
        Me.mnuAttachToContact.Key = "mnuAttachToContact"
        Me.mnuAttachToContact.Name = "mnuAttachToContact"
        Me.mnuAttachToContact.Text = "Contacts..."
        '
        'mnuAttachToCompanies
        '
        Me.mnuAttachToCompanies.Key = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Name = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Text = "Companies..."
        '
        'mnuAttachToGroups
        '
        Me.mnuAttachToGroups.Key = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Name = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Text = "Groups..."
        '
        'mnuAttachToProject
        '
        Me.mnuAttachToProject.Key = "mnuAttachToProject"
        Me.mnuAttachToProject.Name = "mnuAttachToProject"
        Me.mnuAttachToProject.Text = "Project..."
        '
        'mnuAttachtoUnattach
        '
        Me.mnuAttachtoUnattach.Key = "mnuAttachtoUnattach"
        Me.mnuAttachtoUnattach.Name = "mnuAttachtoUnattach"
        Me.mnuAttachtoUnattach.Text = "Unattach..."
        '
        'mnuOpenParent
        '
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "View Project..."
        '
        'mnuMapIt
        '
        Me.mnuMapIt.ImageIndex = 44
        Me.mnuMapIt.Key = "mnuMapIt"
        Me.mnuMapIt.Name = "mnuMapIt"
        Me.mnuMapIt.Text = "Map It"
        '
        'mnuCustomize
        '
        Me.mnuCustomize.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_Customize_columns2, Me.SORT3, Me.GROUPBY3, Me.mnuColor3})
        Me.mnuCustomize.Key = "mnuCustomize"
        Me.mnuCustomize.Name = "mnuCustomize"
        Me.mnuCustomize.Text = "Customize"
        '
        'ACT_Customize_columns2
        '
        Me.ACT_Customize_columns2.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns2.Name = "ACT_Customize_columns2"
        Me.ACT_Customize_columns2.Text = "Columns..."
        '
        'SORT3
        '
        Me.SORT3.Key = "SORT"
        Me.SORT3.Name = "SORT3"
        Me.SORT3.Text = "Sort Order..."
        '
        'GROUPBY3
        '
        Me.GROUPBY3.Key = "GROUPBY"
        Me.GROUPBY3.Name = "GROUPBY3"
        '
        'mnuColor3
        '
        Me.mnuColor3.Key = "mnuColor"
        Me.mnuColor3.Name = "mnuColor3"
        Me.mnuColor3.Text = "Color Rules"
        '
        'mnuOptions_General
        '
        Me.mnuOptions_General.ImageKey = "tb_Design.png"
        Me.mnuOptions_General.Key = "mnuOptions_General"
        Me.mnuOptions_General.Name = "mnuOptions_General"
        Me.mnuOptions_General.Text = "Options"
        '
        'mnu_Layout_DropDown
        '
        Me.mnu_Layout_DropDown.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.mnu_Layout_DropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnu_Layout_DropDown.Key = "mnu_Layout_DropDown"
        Me.mnu_Layout_DropDown.Name = "mnu_Layout_DropDown"
        Me.mnu_Layout_DropDown.Text = "Layout"
        '
        'ContextMenuACT
        '
        Me.ContextMenuACT.CommandManager = Me.UiCommandManager1
        Me.ContextMenuACT.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_Schedule1, Me.Reschedule_Calendar1, Me.ACT_ReAssignUser2, Me.mnuChange2, Me.Separator12, Me.ACT_ViewDetails2, Me.mnuOpenParent1, Me.mnuMapIt1, Me.mnuAttachto1, Me.Separator8, Me.ACT_Clear_multiple_activities1, Me.ACT_Erase_Activity1, Me.Separator9, Me.ACT_Goto_contact1, Me.ACT_Create_lookup1, Me.mnuACT_Create_lookupReveresed1, Me.Separator10, Me.ACT_Filter_Task_list1, Me.mnuCustomize1, Me.mnuOptions3, Me.Separator13, Me.mnuACT_viewToolbar1, Me.RESETPANELS3, Me.Separator15, Me.ACT_Print_task_list1})
        Me.ContextMenuACT.Key = "ContextMenuACT"
        Me.ContextMenuACT.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Silver
        '
        'ACT_Schedule1
        '
        Me.ACT_Schedule1.Key = "ACT_Schedule"
        Me.ACT_Schedule1.Name = "ACT_Schedule1"
        '
        'Reschedule_Calendar1
        '
        Me.Reschedule_Calendar1.Key = "Reschedule_Calendar"
        Me.Reschedule_Calendar1.Name = "Reschedule_Calendar1"
        '
        'ACT_ReAssignUser2
        '
        Me.ACT_ReAssignUser2.Key = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser2.Name = "ACT_ReAssignUser2"
        '
        'mnuChange2
        '
        Me.mnuChange2.Key = "mnuChange"
        Me.mnuChange2.Name = "mnuChange2"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'ACT_ViewDetails2
        '
        Me.ACT_ViewDetails2.Key = "ACT_ViewDetails"
        Me.ACT_ViewDetails2.Name = "ACT_ViewDetails2"
        '
        'mnuOpenParent1
        '
        Me.mnuOpenParent1.Key = "mnuOpenParent"
        Me.mnuOpenParent1.Name = "mnuOpenParent1"
        '
        'mnuMapIt1
        '
        Me.mnuMapIt1.Key = "mnuMapIt"
        Me.mnuMapIt1.Name = "mnuMapIt1"
        '
        'mnuAttachto1
        '
        Me.mnuAttachto1.Key = "mnuAttachto"
        Me.mnuAttachto1.Name = "mnuAttachto1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'ACT_Clear_multiple_activities1
        '
        Me.ACT_Clear_multiple_activities1.Key = "mnuClose"
        Me.ACT_Clear_multiple_activities1.Name = "ACT_Clear_multiple_activities1"
        Me.ACT_Clear_multiple_activities1.Text = "Clear..."
        '
        'ACT_Erase_Activity1
        '
        Me.ACT_Erase_Activity1.Key = "mnuErase"
        Me.ACT_Erase_Activity1.Name = "ACT_Erase_Activity1"
        Me.ACT_Erase_Activity1.Text = "Erase..."
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'ACT_Goto_contact1
        '
        Me.ACT_Goto_contact1.Key = "ACT_Goto_contact"
        Me.ACT_Goto_contact1.Name = "ACT_Goto_contact1"
        '
        'ACT_Create_lookup1
        '
        Me.ACT_Create_lookup1.Key = "ACT_Create_lookup"
        Me.ACT_Create_lookup1.Name = "ACT_Create_lookup1"
        '
        'mnuACT_Create_lookupReveresed1
        '
        Me.mnuACT_Create_lookupReveresed1.Key = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed1.Name = "mnuACT_Create_lookupReveresed1"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'ACT_Filter_Task_list1
        '
        Me.ACT_Filter_Task_list1.Key = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list1.Name = "ACT_Filter_Task_list1"
        '
        'mnuCustomize1
        '
        Me.mnuCustomize1.Key = "mnuCustomize"
        Me.mnuCustomize1.Name = "mnuCustomize1"
        '
        'mnuOptions3
        '
        Me.mnuOptions3.Key = "mnuOptions"
        Me.mnuOptions3.Name = "mnuOptions3"
        '
        'Separator13
        '
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'mnuACT_viewToolbar1
        '
        Me.mnuACT_viewToolbar1.Key = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar1.Name = "mnuACT_viewToolbar1"
        '
        'RESETPANELS3
        '
        Me.RESETPANELS3.Key = "RESETPANELS"
        Me.RESETPANELS3.Name = "RESETPANELS3"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
        '
        'ACT_Print_task_list1
        '
        Me.ACT_Print_task_list1.Key = "ACT_Print_task_list"
        Me.ACT_Print_task_list1.Name = "ACT_Print_task_list1"
        '
        'ContextMenuDates
        '
        Me.ContextMenuDates.CommandManager = Me.UiCommandManager1
        Me.ContextMenuDates.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectNone1, Me.Separator31, Me.mnuSelectMultiple1, Me.Separator29, Me.mnuSelectorRefresh1})
        Me.ContextMenuDates.Key = "ContextMenuDates"
        '
        'mnuSelectAll1
        '
        Me.mnuSelectAll1.Key = "mnuSelectAll"
        Me.mnuSelectAll1.Name = "mnuSelectAll1"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'Separator31
        '
        Me.Separator31.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator31.Key = "Separator"
        Me.Separator31.Name = "Separator31"
        '
        'mnuSelectMultiple1
        '
        Me.mnuSelectMultiple1.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple1.Name = "mnuSelectMultiple1"
        '
        'Separator29
        '
        Me.Separator29.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator29.Key = "Separator"
        Me.Separator29.Name = "Separator29"
        '
        'mnuSelectorRefresh1
        '
        Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
        '
        'ContextMenuColumns
        '
        Me.ContextMenuColumns.CommandManager = Me.UiCommandManager1
        Me.ContextMenuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator32, Me.mnuColumnsBestFitAll1, Me.mnuColumnsAutoFit1, Me.Separator33, Me.mnuColumnEditDetails1, Me.mnuColumnsAddNew1, Me.mnuColumnsFrozen1, Me.Separator34, Me.ACT_Customize_columns3})
        Me.ContextMenuColumns.Key = "ContextMenuColumns"
        '
        'mnuSortAscending1
        '
        Me.mnuSortAscending1.Key = "mnuSortAscending"
        Me.mnuSortAscending1.Name = "mnuSortAscending1"
        '
        'mnuSortDescending1
        '
        Me.mnuSortDescending1.Key = "mnuSortDescending"
        Me.mnuSortDescending1.Name = "mnuSortDescending1"
        '
        'Separator32
        '
        Me.Separator32.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator32.Key = "Separator"
        Me.Separator32.Name = "Separator32"
        '
        'mnuColumnsBestFitAll1
        '
        Me.mnuColumnsBestFitAll1.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll1.Name = "mnuColumnsBestFitAll1"
        '
        'mnuColumnsAutoFit1
        '
        Me.mnuColumnsAutoFit1.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit1.Name = "mnuColumnsAutoFit1"
        '
        'Separator33
        '
        Me.Separator33.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator33.Key = "Separator"
        Me.Separator33.Name = "Separator33"
        '
        'mnuColumnEditDetails1
        '
        Me.mnuColumnEditDetails1.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails1.Name = "mnuColumnEditDetails1"
        '
        'mnuColumnsAddNew1
        '
        Me.mnuColumnsAddNew1.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew1.Name = "mnuColumnsAddNew1"
        '
        'mnuColumnsFrozen1
        '
        Me.mnuColumnsFrozen1.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen1.Name = "mnuColumnsFrozen1"
        '
        'Separator34
        '
        Me.Separator34.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator34.Key = "Separator"
        Me.Separator34.Name = "Separator34"
        '
        'ACT_Customize_columns3
        '
        Me.ACT_Customize_columns3.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns3.Name = "ACT_Customize_columns3"
        '
        'imgMenu
        '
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
        Me.imgMenu.Images.SetKeyName(43, "tb_clear.png")
        Me.imgMenu.Images.SetKeyName(44, "tb_Mapit.png")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        Me.LeftRebar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uiTaskListToolbarExtended})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.uiTaskListToolbarExtended)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.TopRebar1.Size = New System.Drawing.Size(1200, 28)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'imgMenuOLD
        '
        Me.imgMenuOLD.ImageStream = CType(resources.GetObject("imgMenuOLD.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenuOLD.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenuOLD.Images.SetKeyName(0, "Help.bmp")
        Me.imgMenuOLD.Images.SetKeyName(1, "About.bmp")
        Me.imgMenuOLD.Images.SetKeyName(2, "Delete.jpg")
        Me.imgMenuOLD.Images.SetKeyName(3, "General.bmp")
        Me.imgMenuOLD.Images.SetKeyName(4, "Columns.bmp")
        Me.imgMenuOLD.Images.SetKeyName(5, "ColorPaintBrush.bmp")
        Me.imgMenuOLD.Images.SetKeyName(6, "Sort.bmp")
        Me.imgMenuOLD.Images.SetKeyName(7, "Sort_Ascending.bmp")
        Me.imgMenuOLD.Images.SetKeyName(8, "Sort_Descending.bmp")
        Me.imgMenuOLD.Images.SetKeyName(9, "Collapse.bmp")
        Me.imgMenuOLD.Images.SetKeyName(10, "Expand.bmp")
        Me.imgMenuOLD.Images.SetKeyName(11, "Groupby.bmp")
        Me.imgMenuOLD.Images.SetKeyName(12, "Refresh.bmp")
        Me.imgMenuOLD.Images.SetKeyName(13, "Print.bmp")
        Me.imgMenuOLD.Images.SetKeyName(14, "Call.bmp")
        Me.imgMenuOLD.Images.SetKeyName(15, "Meeting.bmp")
        Me.imgMenuOLD.Images.SetKeyName(16, "ToDo.bmp")
        Me.imgMenuOLD.Images.SetKeyName(17, "ReAssign.bmp")
        Me.imgMenuOLD.Images.SetKeyName(18, "Reschedule.bmp")
        Me.imgMenuOLD.Images.SetKeyName(19, "Lookup.bmp")
        Me.imgMenuOLD.Images.SetKeyName(20, "LookupReversed.bmp")
        Me.imgMenuOLD.Images.SetKeyName(21, "Export.bmp")
        Me.imgMenuOLD.Images.SetKeyName(22, "Export_Excel.bmp")
        Me.imgMenuOLD.Images.SetKeyName(23, "Filter.bmp")
        Me.imgMenuOLD.Images.SetKeyName(24, "CardStyle.bmp")
        Me.imgMenuOLD.Images.SetKeyName(25, "BestFitAll.bmp")
        Me.imgMenuOLD.Images.SetKeyName(26, "BestFitNoScroll.bmp")
        Me.imgMenuOLD.Images.SetKeyName(27, "Pinned.bmp")
        Me.imgMenuOLD.Images.SetKeyName(28, "QuerySave.bmp")
        Me.imgMenuOLD.Images.SetKeyName(29, "PDF.bmp")
        Me.imgMenuOLD.Images.SetKeyName(30, "Delete.bmp")
        Me.imgMenuOLD.Images.SetKeyName(31, "new.bmp")
        Me.imgMenuOLD.Images.SetKeyName(32, "Edit.bmp")
        Me.imgMenuOLD.Images.SetKeyName(33, "Clear.bmp")
        Me.imgMenuOLD.Images.SetKeyName(34, "Document.bmp")
        Me.imgMenuOLD.Images.SetKeyName(35, "Query.bmp")
        Me.imgMenuOLD.Images.SetKeyName(36, "Layouts.bmp")
        '
        'COLOR1
        '
        Me.COLOR1.Key = "COLOR"
        Me.COLOR1.Name = "COLOR1"
        '
        'REFRESH1
        '
        Me.REFRESH1.Key = "REFRESHTASKS"
        Me.REFRESH1.Name = "REFRESH1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'PRINT1
        '
        Me.PRINT1.Key = "PRINT"
        Me.PRINT1.Name = "PRINT1"
        '
        'Export1
        '
        Me.Export1.Key = "Export"
        Me.Export1.Name = "Export1"
        '
        'COLUMNS1
        '
        Me.COLUMNS1.Key = "COLUMNS"
        Me.COLUMNS1.Name = "COLUMNS1"
        '
        'LAYOUT1
        '
        Me.LAYOUT1.Key = "SELECTLAYOUT"
        Me.LAYOUT1.Name = "LAYOUT1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'FILTER1
        '
        Me.FILTER1.Key = "FILTER"
        Me.FILTER1.Name = "FILTER1"
        '
        'FILTEROFF1
        '
        Me.FILTEROFF1.Key = "FILTEROFF"
        Me.FILTEROFF1.Name = "FILTEROFF1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'TASKRULES1
        '
        Me.TASKRULES1.Key = "TASKRULES"
        Me.TASKRULES1.Name = "TASKRULES1"
        '
        'COLORRULES1
        '
        Me.COLORRULES1.Key = "COLORRULES"
        Me.COLORRULES1.Name = "COLORRULES1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'OPTIONS1
        '
        Me.OPTIONS1.Key = "OPTIONS"
        Me.OPTIONS1.Name = "OPTIONS1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'RESETPANELS1
        '
        Me.RESETPANELS1.Key = "RESETPANELS"
        Me.RESETPANELS1.Name = "RESETPANELS1"
        '
        'HELP1
        '
        Me.HELP1.Key = "HELP"
        Me.HELP1.Name = "HELP1"
        '
        'ABOUT1
        '
        Me.ABOUT1.Key = "ABOUT"
        Me.ABOUT1.Name = "ABOUT1"
        '
        'GridEXColorRules
        '
        Me.GridEXColorRules.BackColor = System.Drawing.Color.White
        Me.GridEXColorRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXColorRules.ColumnAutoResize = True
        Me.GridEXColorRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXColorRules_DesignTimeLayout.LayoutString = resources.GetString("GridEXColorRules_DesignTimeLayout.LayoutString")
        Me.GridEXColorRules.DesignTimeLayout = GridEXColorRules_DesignTimeLayout
        Me.GridEXColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXColorRules.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXColorRules.EmptyRows = True
        Me.GridEXColorRules.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXColorRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXColorRules.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXColorRules.GroupByBoxVisible = False
        Me.GridEXColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEXColorRules.Name = "GridEXColorRules"
        Me.GridEXColorRules.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXColorRules.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXColorRules.Size = New System.Drawing.Size(1200, 151)
        Me.GridEXColorRules.TabIndex = 2
        Me.GridEXColorRules.UseGroupRowSelector = True
        Me.GridEXColorRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXPriorities
        '
        Me.GridEXPriorities.BackColor = System.Drawing.Color.White
        Me.GridEXPriorities.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXPriorities.ColumnAutoResize = True
        Me.GridEXPriorities.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXPriorities_DesignTimeLayout.LayoutString = resources.GetString("GridEXPriorities_DesignTimeLayout.LayoutString")
        Me.GridEXPriorities.DesignTimeLayout = GridEXPriorities_DesignTimeLayout
        Me.GridEXPriorities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXPriorities.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXPriorities.EmptyRows = True
        Me.GridEXPriorities.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXPriorities.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXPriorities.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXPriorities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXPriorities.GroupByBoxVisible = False
        Me.GridEXPriorities.Location = New System.Drawing.Point(0, 0)
        Me.GridEXPriorities.Name = "GridEXPriorities"
        Me.GridEXPriorities.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXPriorities.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXPriorities.Size = New System.Drawing.Size(305, 151)
        Me.GridEXPriorities.TabIndex = 3
        Me.GridEXPriorities.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXTypes
        '
        Me.GridEXTypes.BackColor = System.Drawing.Color.White
        Me.GridEXTypes.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXTypes.ColumnAutoResize = True
        Me.GridEXTypes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXTypes_DesignTimeLayout.LayoutString = resources.GetString("GridEXTypes_DesignTimeLayout.LayoutString")
        Me.GridEXTypes.DesignTimeLayout = GridEXTypes_DesignTimeLayout
        Me.GridEXTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXTypes.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXTypes.EmptyRows = True
        Me.GridEXTypes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXTypes.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXTypes.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXTypes.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXTypes.GroupByBoxVisible = False
        Me.GridEXTypes.Location = New System.Drawing.Point(0, 0)
        Me.GridEXTypes.Name = "GridEXTypes"
        Me.GridEXTypes.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXTypes.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXTypes.Size = New System.Drawing.Size(242, 151)
        Me.GridEXTypes.TabIndex = 4
        Me.GridEXTypes.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXDateRange
        '
        Me.GridEXDateRange.BackColor = System.Drawing.Color.White
        Me.GridEXDateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXDateRange.ColumnAutoResize = True
        Me.GridEXDateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXDateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEXDateRange_DesignTimeLayout.LayoutString")
        Me.GridEXDateRange.DesignTimeLayout = GridEXDateRange_DesignTimeLayout
        Me.GridEXDateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXDateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXDateRange.EmptyRows = True
        Me.GridEXDateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXDateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXDateRange.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXDateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXDateRange.GroupByBoxVisible = False
        Me.GridEXDateRange.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXDateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FirstCharacter
        Me.GridEXDateRange.Location = New System.Drawing.Point(0, 21)
        Me.GridEXDateRange.Name = "GridEXDateRange"
        Me.GridEXDateRange.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXDateRange.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXDateRange.Size = New System.Drawing.Size(200, 130)
        Me.GridEXDateRange.TabIndex = 5
        Me.GridEXDateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXAvailUsers
        '
        Me.GridEXAvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEXAvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXAvailUsers.ColumnAutoResize = True
        Me.GridEXAvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXAvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEXAvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEXAvailUsers.DesignTimeLayout = GridEXAvailUsers_DesignTimeLayout
        Me.GridEXAvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXAvailUsers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXAvailUsers.EmptyRows = True
        Me.GridEXAvailUsers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXAvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXAvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXAvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXAvailUsers.GroupByBoxVisible = False
        Me.GridEXAvailUsers.Location = New System.Drawing.Point(0, 0)
        Me.GridEXAvailUsers.Name = "GridEXAvailUsers"
        Me.GridEXAvailUsers.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXAvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXAvailUsers.Size = New System.Drawing.Size(412, 151)
        Me.GridEXAvailUsers.TabIndex = 4
        Me.GridEXAvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXOptions
        '
        Me.GridEXOptions.BackColor = System.Drawing.Color.White
        Me.GridEXOptions.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXOptions.ColumnAutoResize = True
        Me.GridEXOptions.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXOptions_DesignTimeLayout.LayoutString = resources.GetString("GridEXOptions_DesignTimeLayout.LayoutString")
        Me.GridEXOptions.DesignTimeLayout = GridEXOptions_DesignTimeLayout
        Me.GridEXOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXOptions.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXOptions.EmptyRows = True
        Me.GridEXOptions.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXOptions.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXOptions.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXOptions.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXOptions.GroupByBoxVisible = False
        Me.GridEXOptions.Location = New System.Drawing.Point(0, 0)
        Me.GridEXOptions.Name = "GridEXOptions"
        Me.GridEXOptions.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXOptions.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXOptions.Size = New System.Drawing.Size(630, 151)
        Me.GridEXOptions.TabIndex = 4
        Me.GridEXOptions.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "sch"
        Me.saveFileDialog1.FileName = "appointments1.sch"
        Me.saveFileDialog1.Filter = "Appointment Files|*.sch|All Files| *.*"
        Me.saveFileDialog1.Title = "Schedule"
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.ImageList = Me.ImgPanels
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.SettingsKey = "UiPanelManager1"
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        Me.UiPanelGroup2.Id = New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee")
        Me.uiPanelDates.Id = New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelDates)
        Me.uiPanelTypes.Id = New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelTypes)
        Me.uiPanelPriority.Id = New System.Guid("19776e06-479a-48d6-887f-a63b51280f2a")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelPriority)
        Me.uiPanelUsers.Id = New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelUsers)
        Me.uiPanelOptions.Id = New System.Guid("fdfbb646-6073-47b5-baae-64f76d5955d8")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelOptions)
        Me.uiPanelColorRules.Id = New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelColorRules)
        Me.UiPanelManager1.Panels.Add(Me.UiPanelGroup2)
        Me.UiPanelGroup1.Id = New System.Guid("9521cfbf-1ac9-4c1c-b6c2-5df95e73483b")
        Me.uiPanelDetailsTypes.Id = New System.Guid("03966738-f092-43cf-bebc-243e9139aa9b")
        Me.UiPanelGroup1.Panels.Add(Me.uiPanelDetailsTypes)
        Me.uiPanelDetailsOptions.Id = New System.Guid("191d0efd-648c-41bd-b3b9-42271e3b2142")
        Me.UiPanelGroup1.Panels.Add(Me.uiPanelDetailsOptions)
        Me.UiPanelManager1.Panels.Add(Me.UiPanelGroup1)
        '
        'Design Time Panel Info:
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Bottom, False, New System.Drawing.Size(1200, 155), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("19776e06-479a-48d6-887f-a63b51280f2a"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("fdfbb646-6073-47b5-baae-64f76d5955d8"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 180, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("d083df44-7ae4-421a-8aa8-3813270eb2b9"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(200, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("ec366820-9db6-4ec7-a5c3-4c62cc0d96d7"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(200, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("fd600d05-8038-4300-afcf-4a8b303e2da1"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(874, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("9521cfbf-1ac9-4c1c-b6c2-5df95e73483b"), Janus.Windows.UI.Dock.PanelGroupStyle.VerticalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Right, False, New System.Drawing.Size(200, 439), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("03966738-f092-43cf-bebc-243e9139aa9b"), New System.Guid("9521cfbf-1ac9-4c1c-b6c2-5df95e73483b"), 105, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("191d0efd-648c-41bd-b3b9-42271e3b2142"), New System.Guid("9521cfbf-1ac9-4c1c-b6c2-5df95e73483b"), 122, True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8f935947-98fe-4c9a-b8c2-318b2b23aeca"), New System.Drawing.Point(100, 100), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("99e05f4f-c114-4bb5-9a1c-51105e026a30"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("046b5b6c-30f8-4f22-8ab0-51e6d130deb4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a482572c-6beb-4697-96dc-f8f70f798410"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb"), New System.Drawing.Point(88, 116), New System.Drawing.Size(176, 176), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("19776e06-479a-48d6-887f-a63b51280f2a"), New System.Drawing.Point(22, 29), New System.Drawing.Size(194, 194), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("d6fa9799-7ebd-4b79-a7ee-dfef4820a22e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb"), New System.Drawing.Point(66, 87), New System.Drawing.Size(194, 194), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("fdfbb646-6073-47b5-baae-64f76d5955d8"), New System.Drawing.Point(22, 29), New System.Drawing.Size(194, 194), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8b07fde5-96aa-4440-83ab-91e44e1a17e8"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("7df42204-6521-4e3c-b0ad-4e58b1f31bd8"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("191d0efd-648c-41bd-b3b9-42271e3b2142"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("03966738-f092-43cf-bebc-243e9139aa9b"), New System.Drawing.Point(2217, 316), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'ImgPanels
        '
        Me.ImgPanels.ImageStream = CType(resources.GetObject("ImgPanels.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgPanels.TransparentColor = System.Drawing.Color.Magenta
        Me.ImgPanels.Images.SetKeyName(0, "panel_Events.bmp")
        Me.ImgPanels.Images.SetKeyName(1, "panel_Priorities.bmp")
        Me.ImgPanels.Images.SetKeyName(2, "panel_Types.bmp")
        Me.ImgPanels.Images.SetKeyName(3, "panel_Options.bmp")
        Me.ImgPanels.Images.SetKeyName(4, "panel_Dates.bmp")
        Me.ImgPanels.Images.SetKeyName(5, "panel_Color.bmp")
        Me.ImgPanels.Images.SetKeyName(6, "panel_Users.bmp")
        '
        'UiPanelGroup2
        '
        Me.UiPanelGroup2.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiPanelGroup2.Closed = True
        Me.UiPanelGroup2.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles
        Me.UiPanelGroup2.Location = New System.Drawing.Point(0, 336)
        Me.UiPanelGroup2.Name = "UiPanelGroup2"
        Me.UiPanelGroup2.Size = New System.Drawing.Size(1200, 155)
        Me.UiPanelGroup2.TabIndex = 5
        Me.UiPanelGroup2.TabStop = False
        '
        'uiPanelDates
        '
        Me.uiPanelDates.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelDates.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDates.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelDates.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDates.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDates.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelDates.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDates.Closed = True
        Me.uiPanelDates.FloatingLocation = New System.Drawing.Point(88, 116)
        Me.uiPanelDates.FloatingSize = New System.Drawing.Size(176, 176)
        Me.uiPanelDates.ImageKey = "panel_Dates.bmp"
        Me.uiPanelDates.InnerContainer = Me.uiPanelDatesContainer
        Me.uiPanelDates.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDates.Name = "uiPanelDates"
        Me.uiPanelDates.Size = New System.Drawing.Size(200, 151)
        Me.uiPanelDates.TabIndex = 4
        Me.uiPanelDates.Text = "Dates"
        '
        'uiPanelDatesContainer
        '
        Me.uiPanelDatesContainer.Controls.Add(Me.GridEXDateRange)
        Me.uiPanelDatesContainer.Controls.Add(Me.cboFilterDateRange)
        Me.uiPanelDatesContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelDatesContainer.Name = "uiPanelDatesContainer"
        Me.uiPanelDatesContainer.Size = New System.Drawing.Size(200, 151)
        Me.uiPanelDatesContainer.TabIndex = 0
        '
        'cboFilterDateRange
        '
        Me.cboFilterDateRange.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFilterDateRange.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterDateRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterDateRange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFilterDateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterDateRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterDateRange.FormattingEnabled = True
        Me.cboFilterDateRange.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterDateRange.Name = "cboFilterDateRange"
        Me.cboFilterDateRange.Size = New System.Drawing.Size(200, 21)
        Me.cboFilterDateRange.TabIndex = 9
        '
        'uiPanelTypes
        '
        Me.uiPanelTypes.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelTypes.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelTypes.BorderPanelColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.uiPanelTypes.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelTypes.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelTypes.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelTypes.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelTypes.Closed = True
        Me.uiPanelTypes.ImageKey = "panel_Types.bmp"
        Me.uiPanelTypes.InnerContainer = Me.uiPanelTypesContainer
        Me.uiPanelTypes.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelTypes.Margin = New System.Windows.Forms.Padding(0)
        Me.uiPanelTypes.Name = "uiPanelTypes"
        Me.uiPanelTypes.Size = New System.Drawing.Size(242, 151)
        Me.uiPanelTypes.TabIndex = 0
        Me.uiPanelTypes.Text = "Types"
        '
        'uiPanelTypesContainer
        '
        Me.uiPanelTypesContainer.Controls.Add(Me.PanelTypes)
        Me.uiPanelTypesContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelTypesContainer.Name = "uiPanelTypesContainer"
        Me.uiPanelTypesContainer.Size = New System.Drawing.Size(242, 151)
        Me.uiPanelTypesContainer.TabIndex = 0
        '
        'PanelTypes
        '
        Me.PanelTypes.Controls.Add(Me.GridEXTypes)
        Me.PanelTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTypes.Location = New System.Drawing.Point(0, 0)
        Me.PanelTypes.Name = "PanelTypes"
        Me.PanelTypes.Size = New System.Drawing.Size(242, 151)
        Me.PanelTypes.TabIndex = 5
        '
        'uiPanelPriority
        '
        Me.uiPanelPriority.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelPriority.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelPriority.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelPriority.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelPriority.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelPriority.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelPriority.Closed = True
        Me.uiPanelPriority.FloatingLocation = New System.Drawing.Point(22, 29)
        Me.uiPanelPriority.FloatingSize = New System.Drawing.Size(194, 194)
        Me.uiPanelPriority.ImageKey = "panel_Priorities.bmp"
        Me.uiPanelPriority.InnerContainer = Me.uiPanelPriorityContainer
        Me.uiPanelPriority.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelPriority.Name = "uiPanelPriority"
        Me.uiPanelPriority.Size = New System.Drawing.Size(305, 151)
        Me.uiPanelPriority.TabIndex = 4
        Me.uiPanelPriority.Text = "Priorities"
        '
        'uiPanelPriorityContainer
        '
        Me.uiPanelPriorityContainer.Controls.Add(Me.GridEXPriorities)
        Me.uiPanelPriorityContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPriorityContainer.Name = "uiPanelPriorityContainer"
        Me.uiPanelPriorityContainer.Size = New System.Drawing.Size(305, 151)
        Me.uiPanelPriorityContainer.TabIndex = 0
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelUsers.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelUsers.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelUsers.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelUsers.Closed = True
        Me.uiPanelUsers.FloatingLocation = New System.Drawing.Point(66, 87)
        Me.uiPanelUsers.FloatingSize = New System.Drawing.Size(194, 194)
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(412, 151)
        Me.uiPanelUsers.TabIndex = 4
        Me.uiPanelUsers.Text = "Record Manager"
        '
        'uiPanelUsersContainer
        '
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEXAvailUsers)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(412, 151)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'uiPanelOptions
        '
        Me.uiPanelOptions.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelOptions.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelOptions.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelOptions.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelOptions.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelOptions.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelOptions.Closed = True
        Me.uiPanelOptions.FloatingLocation = New System.Drawing.Point(22, 29)
        Me.uiPanelOptions.FloatingSize = New System.Drawing.Size(194, 194)
        Me.uiPanelOptions.ImageKey = "panel_Options.bmp"
        Me.uiPanelOptions.InnerContainer = Me.uiPanelOptionsContainer
        Me.uiPanelOptions.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelOptions.Name = "uiPanelOptions"
        Me.uiPanelOptions.Size = New System.Drawing.Size(630, 151)
        Me.uiPanelOptions.TabIndex = 4
        Me.uiPanelOptions.Text = "Options"
        '
        'uiPanelOptionsContainer
        '
        Me.uiPanelOptionsContainer.Controls.Add(Me.GridEXOptions)
        Me.uiPanelOptionsContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelOptionsContainer.Name = "uiPanelOptionsContainer"
        Me.uiPanelOptionsContainer.Size = New System.Drawing.Size(630, 151)
        Me.uiPanelOptionsContainer.TabIndex = 0
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelColorRules.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelColorRules.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelColorRules.Closed = True
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPanelColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(1200, 151)
        Me.uiPanelColorRules.TabIndex = 1
        Me.uiPanelColorRules.Text = "Color Rules"
        '
        'uiPanelColorRulesContainer
        '
        Me.uiPanelColorRulesContainer.Controls.Add(Me.GridEXColorRules)
        Me.uiPanelColorRulesContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelColorRulesContainer.Name = "uiPanelColorRulesContainer"
        Me.uiPanelColorRulesContainer.Size = New System.Drawing.Size(1200, 151)
        Me.uiPanelColorRulesContainer.TabIndex = 0
        '
        'UiPanelGroup1
        '
        Me.UiPanelGroup1.Closed = True
        Me.UiPanelGroup1.Location = New System.Drawing.Point(1000, 52)
        Me.UiPanelGroup1.Name = "UiPanelGroup1"
        Me.UiPanelGroup1.Size = New System.Drawing.Size(200, 439)
        Me.UiPanelGroup1.TabIndex = 15
        '
        'uiPanelDetailsTypes
        '
        Me.uiPanelDetailsTypes.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDetailsTypes.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelDetailsTypes.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDetailsTypes.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDetailsTypes.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelDetailsTypes.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDetailsTypes.Closed = True
        Me.uiPanelDetailsTypes.FloatingLocation = New System.Drawing.Point(2217, 316)
        Me.uiPanelDetailsTypes.ImageKey = "panel_Types.bmp"
        Me.uiPanelDetailsTypes.InnerContainer = Me.uiPanelDetailsTypesContainer
        Me.uiPanelDetailsTypes.Location = New System.Drawing.Point(4, 0)
        Me.uiPanelDetailsTypes.Name = "uiPanelDetailsTypes"
        Me.uiPanelDetailsTypes.Size = New System.Drawing.Size(196, 130)
        Me.uiPanelDetailsTypes.TabIndex = 4
        Me.uiPanelDetailsTypes.Text = "Types"
        '
        'uiPanelDetailsTypesContainer
        '
        Me.uiPanelDetailsTypesContainer.Controls.Add(Me.GridEXTypesDetails)
        Me.uiPanelDetailsTypesContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelDetailsTypesContainer.Name = "uiPanelDetailsTypesContainer"
        Me.uiPanelDetailsTypesContainer.Size = New System.Drawing.Size(196, 130)
        Me.uiPanelDetailsTypesContainer.TabIndex = 0
        '
        'GridEXTypesDetails
        '
        Me.GridEXTypesDetails.BackColor = System.Drawing.Color.White
        Me.GridEXTypesDetails.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXTypesDetails.ColumnAutoResize = True
        Me.GridEXTypesDetails.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXTypesDetails_DesignTimeLayout.LayoutString = resources.GetString("GridEXTypesDetails_DesignTimeLayout.LayoutString")
        Me.GridEXTypesDetails.DesignTimeLayout = GridEXTypesDetails_DesignTimeLayout
        Me.GridEXTypesDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXTypesDetails.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXTypesDetails.EmptyRows = True
        Me.GridEXTypesDetails.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXTypesDetails.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXTypesDetails.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXTypesDetails.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXTypesDetails.GroupByBoxVisible = False
        Me.GridEXTypesDetails.Location = New System.Drawing.Point(0, 0)
        Me.GridEXTypesDetails.Name = "GridEXTypesDetails"
        Me.GridEXTypesDetails.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXTypesDetails.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXTypesDetails.Size = New System.Drawing.Size(196, 130)
        Me.GridEXTypesDetails.TabIndex = 5
        Me.GridEXTypesDetails.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiPanelDetailsOptions
        '
        Me.uiPanelDetailsOptions.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDetailsOptions.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelDetailsOptions.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDetailsOptions.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDetailsOptions.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Simple
        Me.uiPanelDetailsOptions.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDetailsOptions.Closed = True
        Me.uiPanelDetailsOptions.ImageKey = "panel_Options.bmp"
        Me.uiPanelDetailsOptions.InnerContainer = Me.uiPanelDetailsViewContainer
        Me.uiPanelDetailsOptions.Location = New System.Drawing.Point(4, 0)
        Me.uiPanelDetailsOptions.Name = "uiPanelDetailsOptions"
        Me.uiPanelDetailsOptions.Size = New System.Drawing.Size(196, 439)
        Me.uiPanelDetailsOptions.TabIndex = 4
        Me.uiPanelDetailsOptions.Text = "Options"
        '
        'uiPanelDetailsViewContainer
        '
        Me.uiPanelDetailsViewContainer.Controls.Add(Me.Panel2)
        Me.uiPanelDetailsViewContainer.Controls.Add(Me.Panel1)
        Me.uiPanelDetailsViewContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelDetailsViewContainer.Name = "uiPanelDetailsViewContainer"
        Me.uiPanelDetailsViewContainer.Size = New System.Drawing.Size(196, 439)
        Me.uiPanelDetailsViewContainer.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GridEXOptionsDetails)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 410)
        Me.Panel2.TabIndex = 7
        '
        'GridEXOptionsDetails
        '
        Me.GridEXOptionsDetails.BackColor = System.Drawing.Color.White
        Me.GridEXOptionsDetails.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXOptionsDetails.ColumnAutoResize = True
        Me.GridEXOptionsDetails.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXOptionsDetails_DesignTimeLayout.LayoutString = resources.GetString("GridEXOptionsDetails_DesignTimeLayout.LayoutString")
        Me.GridEXOptionsDetails.DesignTimeLayout = GridEXOptionsDetails_DesignTimeLayout
        Me.GridEXOptionsDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXOptionsDetails.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXOptionsDetails.EmptyRows = True
        Me.GridEXOptionsDetails.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXOptionsDetails.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXOptionsDetails.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXOptionsDetails.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXOptionsDetails.GroupByBoxVisible = False
        Me.GridEXOptionsDetails.Location = New System.Drawing.Point(0, 0)
        Me.GridEXOptionsDetails.Name = "GridEXOptionsDetails"
        Me.GridEXOptionsDetails.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXOptionsDetails.RowFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEXOptionsDetails.Size = New System.Drawing.Size(196, 410)
        Me.GridEXOptionsDetails.TabIndex = 5
        Me.GridEXOptionsDetails.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UiBtnMoreOptions)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 410)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(196, 29)
        Me.Panel1.TabIndex = 6
        '
        'UiBtnMoreOptions
        '
        Me.UiBtnMoreOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiBtnMoreOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnMoreOptions.Location = New System.Drawing.Point(0, 0)
        Me.UiBtnMoreOptions.Name = "UiBtnMoreOptions"
        Me.UiBtnMoreOptions.Size = New System.Drawing.Size(196, 29)
        Me.UiBtnMoreOptions.TabIndex = 5
        Me.UiBtnMoreOptions.Text = "More Options..."
        '
        'PanelTagMode
        '
        Me.PanelTagMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.PanelTagMode.Controls.Add(Me.lblSelectedText)
        Me.PanelTagMode.Controls.Add(Me.uiBtnRemoveSelected)
        Me.PanelTagMode.Controls.Add(Me.uibuttonLookupSelected)
        Me.PanelTagMode.Controls.Add(Me.uiButtonTagAll)
        Me.PanelTagMode.Controls.Add(Me.Label1)
        Me.PanelTagMode.Controls.Add(Me.uibtnUntagAll)
        Me.PanelTagMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTagMode.Location = New System.Drawing.Point(0, 28)
        Me.PanelTagMode.Name = "PanelTagMode"
        Me.PanelTagMode.Size = New System.Drawing.Size(1200, 24)
        Me.PanelTagMode.TabIndex = 14
        Me.PanelTagMode.Visible = False
        '
        'lblSelectedText
        '
        Me.lblSelectedText.Location = New System.Drawing.Point(696, 6)
        Me.lblSelectedText.Name = "lblSelectedText"
        Me.lblSelectedText.Size = New System.Drawing.Size(200, 13)
        Me.lblSelectedText.TabIndex = 7
        Me.lblSelectedText.Text = "Label2"
        '
        'uiBtnRemoveSelected
        '
        Me.uiBtnRemoveSelected.Location = New System.Drawing.Point(560, 3)
        Me.uiBtnRemoveSelected.Name = "uiBtnRemoveSelected"
        Me.uiBtnRemoveSelected.Size = New System.Drawing.Size(120, 20)
        Me.uiBtnRemoveSelected.TabIndex = 4
        Me.uiBtnRemoveSelected.Text = "Remove Selected"
        '
        'uibuttonLookupSelected
        '
        Me.uibuttonLookupSelected.Location = New System.Drawing.Point(432, 3)
        Me.uibuttonLookupSelected.Name = "uibuttonLookupSelected"
        Me.uibuttonLookupSelected.Size = New System.Drawing.Size(120, 20)
        Me.uibuttonLookupSelected.TabIndex = 3
        Me.uibuttonLookupSelected.Text = "Lookup Selected"
        '
        'uiButtonTagAll
        '
        Me.uiButtonTagAll.Location = New System.Drawing.Point(256, 3)
        Me.uiButtonTagAll.Name = "uiButtonTagAll"
        Me.uiButtonTagAll.Size = New System.Drawing.Size(75, 20)
        Me.uiButtonTagAll.TabIndex = 1
        Me.uiButtonTagAll.Text = "Tag All"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tag Mode ON"
        '
        'uibtnUntagAll
        '
        Me.uibtnUntagAll.Location = New System.Drawing.Point(336, 3)
        Me.uibtnUntagAll.Name = "uibtnUntagAll"
        Me.uibtnUntagAll.Size = New System.Drawing.Size(75, 20)
        Me.uibtnUntagAll.TabIndex = 2
        Me.uibtnUntagAll.Text = "Untag All"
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
        'oDSTasks
        '
        Me.oDSTasks.DataSetName = "oDSTasks"
        Me.oDSTasks.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSTasks.Tables.AddRange(New System.Data.DataTable() {Me.Tasks, Me.Contacts})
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
        'FORMAT2
        '
        Me.FORMAT2.Key = "FORMAT"
        Me.FORMAT2.Name = "FORMAT2"
        '
        'FORMAT3
        '
        Me.FORMAT3.Key = "FORMAT"
        Me.FORMAT3.Name = "FORMAT3"
        '
        'oDSInvitations
        '
        Me.oDSInvitations.DataSetName = "oDSInvitations"
        Me.oDSInvitations.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSInvitations.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.TableName = "Invitations"
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 750000
        '
        'uichkAllContacts
        '
        Me.uichkAllContacts.EditValue = True
        Me.uichkAllContacts.Location = New System.Drawing.Point(4, 0)
        Me.uichkAllContacts.Name = "uichkAllContacts"
        Me.uichkAllContacts.Properties.Appearance.BackColor = System.Drawing.SystemColors.HighlightText
        Me.uichkAllContacts.Properties.Appearance.Options.UseBackColor = True
        Me.uichkAllContacts.Properties.Caption = "All Contacts"
        Me.uichkAllContacts.Size = New System.Drawing.Size(204, 19)
        Me.uichkAllContacts.TabIndex = 0
        '
        'uiBtnSaveList
        '
        Me.uiBtnSaveList.Dock = System.Windows.Forms.DockStyle.Right
        Me.uiBtnSaveList.Location = New System.Drawing.Point(202, 0)
        Me.uiBtnSaveList.Name = "uiBtnSaveList"
        Me.uiBtnSaveList.Size = New System.Drawing.Size(64, 16)
        Me.uiBtnSaveList.TabIndex = 1
        Me.uiBtnSaveList.Text = "Save List"
        '
        'uiBtnSaveLookup
        '
        Me.uiBtnSaveLookup.Dock = System.Windows.Forms.DockStyle.Right
        Me.uiBtnSaveLookup.Location = New System.Drawing.Point(122, 0)
        Me.uiBtnSaveLookup.Name = "uiBtnSaveLookup"
        Me.uiBtnSaveLookup.Size = New System.Drawing.Size(80, 16)
        Me.uiBtnSaveLookup.TabIndex = 2
        Me.uiBtnSaveLookup.Text = "Save Lookup"
        '
        'imgInvitationStatus
        '
        Me.imgInvitationStatus.ImageStream = CType(resources.GetObject("imgInvitationStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgInvitationStatus.TransparentColor = System.Drawing.Color.Magenta
        Me.imgInvitationStatus.Images.SetKeyName(0, "")
        Me.imgInvitationStatus.Images.SetKeyName(1, "")
        Me.imgInvitationStatus.Images.SetKeyName(2, "")
        Me.imgInvitationStatus.Images.SetKeyName(3, "")
        Me.imgInvitationStatus.Images.SetKeyName(4, "")
        Me.imgInvitationStatus.Images.SetKeyName(5, "")
        Me.imgInvitationStatus.Images.SetKeyName(6, "")
        '
        'mnuEdit2
        '
        Me.mnuEdit2.Key = "mnuEdit"
        Me.mnuEdit2.Name = "mnuEdit2"
        '
        'pnlGridExActivities
        '
        Me.pnlGridExActivities.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGridExActivities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridExActivities.Location = New System.Drawing.Point(0, 52)
        Me.pnlGridExActivities.Name = "pnlGridExActivities"
        Me.pnlGridExActivities.Size = New System.Drawing.Size(1200, 439)
        Me.pnlGridExActivities.TabIndex = 16
        '
        'UsrViewTaskList
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlGridExActivities)
        Me.Controls.Add(Me.UiPanelGroup1)
        Me.Controls.Add(Me.UiPanelGroup2)
        Me.Controls.Add(Me.PanelTagMode)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "UsrViewTaskList"
        Me.Size = New System.Drawing.Size(1200, 491)
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiTaskListToolbarExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXPriorities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXAvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup2.ResumeLayout(False)
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDates.ResumeLayout(False)
        Me.uiPanelDatesContainer.ResumeLayout(False)
        CType(Me.uiPanelTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTypes.ResumeLayout(False)
        Me.uiPanelTypesContainer.ResumeLayout(False)
        Me.PanelTypes.ResumeLayout(False)
        CType(Me.uiPanelPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPriority.ResumeLayout(False)
        Me.uiPanelPriorityContainer.ResumeLayout(False)
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelUsers.ResumeLayout(False)
        Me.uiPanelUsersContainer.ResumeLayout(False)
        CType(Me.uiPanelOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelOptions.ResumeLayout(False)
        Me.uiPanelOptionsContainer.ResumeLayout(False)
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        Me.uiPanelColorRulesContainer.ResumeLayout(False)
        CType(Me.UiPanelGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup1.ResumeLayout(False)
        CType(Me.uiPanelDetailsTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDetailsTypes.ResumeLayout(False)
        Me.uiPanelDetailsTypesContainer.ResumeLayout(False)
        CType(Me.GridEXTypesDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelDetailsOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDetailsOptions.ResumeLayout(False)
        Me.uiPanelDetailsViewContainer.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.GridEXOptionsDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.PanelTagMode.ResumeLayout(False)
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSInvitations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkAllContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
