Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX_FilesDataRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXStatus_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXDateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXAvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Options_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXProductList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewOpportunityList))
        Me.GridEX_FilesDataRules = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnSaveLookup = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSaveList = New Janus.Windows.EditControls.UIButton
        Me.uichkAllContacts = New Janus.Windows.EditControls.UICheckBox
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.uiOpportunityListToolbar = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuNewOpp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNewOpp")
        Me.mnuEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuCloseMultiples1 = New Janus.Windows.UI.CommandBars.UICommand("mnuUpdateMultiples")
        Me.mnuDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.Separator16 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColor1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.Separator17 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDocuments1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.Separator18 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.Separator19 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.Separator20 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSort1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.mnuExpand2 = New Janus.Windows.UI.CommandBars.UICommand("mnuExpand")
        Me.mnuCollapse2 = New Janus.Windows.UI.CommandBars.UICommand("mnuCollapse")
        Me.Separator21 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOptions1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.Separator22 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRefreshOpportunityList1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefreshOpportunityList")
        Me.Separator23 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2EXCEL2 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.PRINT1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.Separator24 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuColor = New Janus.Windows.UI.CommandBars.UICommand("mnuColor")
        Me.COLOR = New Janus.Windows.UI.CommandBars.UICommand("COLOR")
        Me.mnuRefreshOpportunityList = New Janus.Windows.UI.CommandBars.UICommand("mnuRefreshOpportunityList")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.Export = New Janus.Windows.UI.CommandBars.UICommand("Export")
        Me.EXPORT2EXCEL1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.EXPORT2EXCELCOLOR1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.EXPORT2OTHER1 = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.FILTER = New Janus.Windows.UI.CommandBars.UICommand("FILTER")
        Me.FILTEROFF = New Janus.Windows.UI.CommandBars.UICommand("FILTEROFF")
        Me.mnuColorRules = New Janus.Windows.UI.CommandBars.UICommand("mnuColorRules")
        Me.mnuSort = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.mnuHeader = New Janus.Windows.UI.CommandBars.UICommand("mnuHeader")
        Me.mnuAppearence = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearence")
        Me.mnuExpandCollapse = New Janus.Windows.UI.CommandBars.UICommand("mnuExpandCollapse")
        Me.mnuExpand1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExpand")
        Me.mnuCollapse1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCollapse")
        Me.mnuExpand = New Janus.Windows.UI.CommandBars.UICommand("mnuExpand")
        Me.mnuCollapse = New Janus.Windows.UI.CommandBars.UICommand("mnuCollapse")
        Me.EXPORT2EXCEL = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCEL")
        Me.EXPORT2EXCELCOLOR = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2EXCELCOLOR")
        Me.EXPORT2OTHER = New Janus.Windows.UI.CommandBars.UICommand("EXPORT2OTHER")
        Me.RESETPANELS = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.mnuReschedule = New Janus.Windows.UI.CommandBars.UICommand("mnuReschedule")
        Me.ACT_ViewDetails = New Janus.Windows.UI.CommandBars.UICommand("ACT_ViewDetails")
        Me.ACT_Send_activity_email = New Janus.Windows.UI.CommandBars.UICommand("ACT_Send_activity_email")
        Me.mnuUpdateMultiples = New Janus.Windows.UI.CommandBars.UICommand("mnuUpdateMultiples")
        Me.ACT_Erase_Multiple_Activities = New Janus.Windows.UI.CommandBars.UICommand("ACT_Erase_Multiple_Activities")
        Me.mnuGotoContact = New Janus.Windows.UI.CommandBars.UICommand("mnuGotoContact")
        Me.mnuCreateLookup = New Janus.Windows.UI.CommandBars.UICommand("mnuCreateLookup")
        Me.ACT_Filter_Task_list = New Janus.Windows.UI.CommandBars.UICommand("ACT_Filter_Task_list")
        Me.ACT_Customize_columns = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.ACT_ReAssignUser = New Janus.Windows.UI.CommandBars.UICommand("ACT_ReAssignUser")
        Me.ACT_Help = New Janus.Windows.UI.CommandBars.UICommand("ACT_Help")
        Me.RESETPANELS1 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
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
        Me.mnuCreateLookupReveresed = New Janus.Windows.UI.CommandBars.UICommand("mnuCreateLookupReveresed")
        Me.mnuColumnsAddNew = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAddNew")
        Me.mnuDocuments = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.mnuDocumentCreate = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentCreate")
        Me.mnuDocumentEmail = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentEmail")
        Me.mnuDocumentsAdd = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentsAdd")
        Me.mnuDocumentsOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuDocumentsOpen")
        Me.mnuModes = New Janus.Windows.UI.CommandBars.UICommand("mnuModes")
        Me.mnuACT_editMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.mnuACT_TagMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.mnuQuery = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.mnuQueryNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQueryFilterRow1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryFilterRow")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQueryManage1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuQueryNew = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryNew")
        Me.mnuQuerySave = New Janus.Windows.UI.CommandBars.UICommand("mnuQuerySave")
        Me.mnuQueryFilterRow = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryFilterRow")
        Me.mnuQueryManage = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryManage")
        Me.mnuQueryClear = New Janus.Windows.UI.CommandBars.UICommand("mnuQueryClear")
        Me.mnuColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuColumnSetNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetNew")
        Me.mnuColumnSetSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetSave")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsCustomize1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsCustomize")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnSetManager1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetManager")
        Me.mnuColumnSetNew = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetNew")
        Me.mnuColumnSetSave = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetSave")
        Me.mnuColumnsCustomize = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsCustomize")
        Me.mnuColumnSetManager = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnSetManager")
        Me.mnuColumnsDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsDuplicate")
        Me.mnuOptions = New Janus.Windows.UI.CommandBars.UICommand("mnuOptions")
        Me.mnuACT_editMode2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_editMode")
        Me.mnuACT_TagMode2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_TagMode")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHeader1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHeader")
        Me.mnuAppearence1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearence")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_ExportTo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_ExportTo")
        Me.mnuACT_viewCardStyle1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewCardStyle")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewToolbar1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewToolbar")
        Me.RESETPANELS2 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.mnuHelp = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuHelpInteractive1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuHelpForum1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAbout1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuHelpInteractive = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpInteractive")
        Me.mnuHelpPDF = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpPDF")
        Me.mnuHelpForum = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpForum")
        Me.mnuAbout = New Janus.Windows.UI.CommandBars.UICommand("mnuAbout")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuAttachto = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachto")
        Me.mnuAttachToProject1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuAttachToContact1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToContact = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToContact")
        Me.mnuAttachToCompanies = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToCompanies")
        Me.mnuAttachToGroups = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToGroups")
        Me.mnuAttachToProject = New Janus.Windows.UI.CommandBars.UICommand("mnuAttachToProject")
        Me.mnuOpenParent = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuSelectTeams = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.mnuProductListFilter = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilter")
        Me.mnuProductListFilterName1 = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilterName")
        Me.mnuProductListFilterItemNumber1 = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilterItemNumber")
        Me.mnuProductListFilterName = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilterName")
        Me.mnuProductListFilterItemNumber = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilterItemNumber")
        Me.mnuCreateLookupReversed = New Janus.Windows.UI.CommandBars.UICommand("mnuCreateLookupReversed")
        Me.mnuDockedManager = New Janus.Windows.UI.CommandBars.UICommand("mnuDockedManager")
        Me.mnuNewOpp = New Janus.Windows.UI.CommandBars.UICommand("mnuNewOpp")
        Me.mnuDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.mnuCustomize = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomize")
        Me.ACT_Customize_columns3 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.mnuSort2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy2 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.ContextMenuACT = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuNewOpp2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNewOpp")
        Me.mnuEdit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuCloseMultiples2 = New Janus.Windows.UI.CommandBars.UICommand("mnuUpdateMultiples")
        Me.mnuDelete2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.Separator28 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Goto_contact1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGotoContact")
        Me.ACT_Create_lookup1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCreateLookup")
        Me.mnuACT_Create_lookupReveresed1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCreateLookupReveresed")
        Me.Separator29 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuQuery2 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuery")
        Me.mnuCustomize1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomize")
        Me.Separator30 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuACT_viewToolbar2 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_viewToolbar")
        Me.RESETPANELS3 = New Janus.Windows.UI.CommandBars.UICommand("RESETPANELS")
        Me.Separator31 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.ContextMenuDates = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.Separator32 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectMultiple1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.Separator33 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.ContextMenuColumns = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator34 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.Separator35 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnEditDetails1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuColumnsAddNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAddNew")
        Me.mnuColumnsDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsDuplicate")
        Me.mnuColumnsFrozen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.Separator36 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ACT_Customize_columns2 = New Janus.Windows.UI.CommandBars.UICommand("ACT_Customize_columns")
        Me.ContextMenuPanelUsersTeams = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectTeams1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.Separator37 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.ContextMenuProductList = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll3 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone3 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.Separator38 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuProductListFilter1 = New Janus.Windows.UI.CommandBars.UICommand("mnuProductListFilter")
        Me.Separator39 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectMultiple2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectMultiple")
        Me.Separator40 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh3 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuLookupReveresed1 = New Janus.Windows.UI.CommandBars.UICommand("mnuACT_Create_lookupReveresed")
        Me.GridEXColorRules = New Janus.Windows.GridEX.GridEX
        Me.GridEXStatus = New Janus.Windows.GridEX.GridEX
        Me.GridEXDateRange = New Janus.Windows.GridEX.GridEX
        Me.GridEXAvailUsers = New Janus.Windows.GridEX.GridEX
        Me.GridEX_Options = New Janus.Windows.GridEX.GridEX
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.ImgPanels = New System.Windows.Forms.ImageList(Me.components)
        Me.UiPanelGroup2 = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiPanelDates = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelDatesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelStatus = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelStatusContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelProductList = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelProductListContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.GridEXProductList = New Janus.Windows.GridEX.GridEX
        Me.uiPanelProcess = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelProcessContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelUsers = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelUsersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelColorRules = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelColorRulesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelFilter = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor
        Me.PanelTagMode = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.UibtnCloseTagMode = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemoveSelected = New Janus.Windows.EditControls.UIButton
        Me.uibtnUntagAll = New Janus.Windows.EditControls.UIButton
        Me.uibuttonLookupSelected = New Janus.Windows.EditControls.UIButton
        Me.lblSelectedText = New System.Windows.Forms.Label
        Me.uiButtonTagAll = New Janus.Windows.EditControls.UIButton
        Me.uiPanelOpportunities = New System.Windows.Forms.Panel
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.PanelLeft = New System.Windows.Forms.StatusBarPanel
        Me.PanelMiddle = New System.Windows.Forms.StatusBarPanel
        Me.PanelRight = New System.Windows.Forms.StatusBarPanel
        Me.ImageListCheckStates = New System.Windows.Forms.ImageList(Me.components)
        Me.oDSProducts = New System.Data.DataSet
        Me.DataTable2 = New System.Data.DataTable
        Me.DataColumn224 = New System.Data.DataColumn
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
        Me.DataColumn164 = New System.Data.DataColumn
        Me.oDSOpportunities = New System.Data.DataSet
        Me.Opportunities = New System.Data.DataTable
        Me.DataColumn = New System.Data.DataColumn
        Me.Products = New System.Data.DataTable
        Me.DataColumn159 = New System.Data.DataColumn
        Me.DataColumn160 = New System.Data.DataColumn
        Me.DataColumn161 = New System.Data.DataColumn
        Me.DataColumn162 = New System.Data.DataColumn
        Me.DataColumn163 = New System.Data.DataColumn
        Me.DataColumn165 = New System.Data.DataColumn
        Me.DataColumn166 = New System.Data.DataColumn
        Me.DataColumn167 = New System.Data.DataColumn
        Me.DataColumn168 = New System.Data.DataColumn
        Me.DataColumn169 = New System.Data.DataColumn
        Me.DataColumn170 = New System.Data.DataColumn
        Me.DataColumn171 = New System.Data.DataColumn
        Me.DataColumn172 = New System.Data.DataColumn
        Me.DataColumn173 = New System.Data.DataColumn
        Me.DataColumn174 = New System.Data.DataColumn
        Me.DataColumn175 = New System.Data.DataColumn
        Me.DataColumn176 = New System.Data.DataColumn
        Me.DataColumn183 = New System.Data.DataColumn
        Me.DataColumn114 = New System.Data.DataColumn
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiOpportunityListToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuPanelUsersTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXAvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroup2.SuspendLayout()
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDates.SuspendLayout()
        Me.uiPanelDatesContainer.SuspendLayout()
        CType(Me.uiPanelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelStatus.SuspendLayout()
        Me.uiPanelStatusContainer.SuspendLayout()
        CType(Me.uiPanelProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelProductList.SuspendLayout()
        Me.uiPanelProductListContainer.SuspendLayout()
        CType(Me.GridEXProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelProcess.SuspendLayout()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelUsers.SuspendLayout()
        Me.uiPanelUsersContainer.SuspendLayout()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelColorRules.SuspendLayout()
        Me.uiPanelColorRulesContainer.SuspendLayout()
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilter.SuspendLayout()
        Me.uiPanelFilterContainer.SuspendLayout()
        Me.PanelTagMode.SuspendLayout()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSOpportunities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opportunities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Products, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.GridEX_FilesDataRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_FilesDataRules.GroupByBoxVisible = False
        Me.GridEX_FilesDataRules.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_FilesDataRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_FilesDataRules.Name = "GridEX_FilesDataRules"
        Me.GridEX_FilesDataRules.RowFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridEX_FilesDataRules.Size = New System.Drawing.Size(279, 118)
        Me.GridEX_FilesDataRules.TabIndex = 1
        Me.GridEX_FilesDataRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Controls.Add(Me.uiBtnSaveLookup)
        Me.Panel1.Controls.Add(Me.uiBtnSaveList)
        Me.Panel1.Controls.Add(Me.uichkAllContacts)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 16)
        Me.Panel1.TabIndex = 2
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
        'uiBtnSaveList
        '
        Me.uiBtnSaveList.Dock = System.Windows.Forms.DockStyle.Right
        Me.uiBtnSaveList.Location = New System.Drawing.Point(202, 0)
        Me.uiBtnSaveList.Name = "uiBtnSaveList"
        Me.uiBtnSaveList.Size = New System.Drawing.Size(64, 16)
        Me.uiBtnSaveList.TabIndex = 1
        Me.uiBtnSaveList.Text = "Save List"
        '
        'uichkAllContacts
        '
        Me.uichkAllContacts.BackColor = System.Drawing.SystemColors.HighlightText
        Me.uichkAllContacts.Checked = True
        Me.uichkAllContacts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uichkAllContacts.Location = New System.Drawing.Point(4, 0)
        Me.uichkAllContacts.Name = "uichkAllContacts"
        Me.uichkAllContacts.Size = New System.Drawing.Size(204, 16)
        Me.uichkAllContacts.TabIndex = 0
        Me.uichkAllContacts.Text = "All Contacts"
        Me.uichkAllContacts.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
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
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uiOpportunityListToolbar})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColor, Me.COLOR, Me.mnuRefreshOpportunityList, Me.mnuPrint, Me.Export, Me.FILTER, Me.FILTEROFF, Me.mnuColorRules, Me.mnuSort, Me.mnuGroupBy, Me.mnuHeader, Me.mnuAppearence, Me.mnuExpandCollapse, Me.mnuExpand, Me.mnuCollapse, Me.EXPORT2EXCEL, Me.EXPORT2EXCELCOLOR, Me.EXPORT2OTHER, Me.RESETPANELS, Me.mnuReschedule, Me.ACT_ViewDetails, Me.ACT_Send_activity_email, Me.mnuUpdateMultiples, Me.ACT_Erase_Multiple_Activities, Me.mnuGotoContact, Me.mnuCreateLookup, Me.ACT_Filter_Task_list, Me.ACT_Customize_columns, Me.ACT_ReAssignUser, Me.ACT_Help, Me.Reschedule_Calendar, Me.mnuACT_editMode, Me.mnuACT_TagMode, Me.mnuACT_ExportTo, Me.mnuACT_viewCardStyle, Me.mnuACT_viewToolbar, Me.mnuACT_viewFilterPanel, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectMultiple, Me.mnuSelectorRefresh, Me.mnuChange, Me.mnuChangePriority, Me.mnuChangeType, Me.mnuChangeRegarding, Me.mnuFilter, Me.mnuSortDescending, Me.mnuSortAscending, Me.mnuColumnsBestFit, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuCreateLookupReveresed, Me.mnuColumnsAddNew, Me.mnuDocuments, Me.mnuDocumentCreate, Me.mnuDocumentEmail, Me.mnuDocumentsAdd, Me.mnuDocumentsOpen, Me.mnuModes, Me.mnuQuery, Me.mnuQueryNew, Me.mnuQuerySave, Me.mnuQueryFilterRow, Me.mnuQueryManage, Me.mnuQueryClear, Me.mnuColumns, Me.mnuColumnSetNew, Me.mnuColumnSetSave, Me.mnuColumnsCustomize, Me.mnuColumnSetManager, Me.mnuColumnsDuplicate, Me.mnuOptions, Me.mnuHelp, Me.mnuHelpInteractive, Me.mnuHelpPDF, Me.mnuHelpForum, Me.mnuAbout, Me.mnuEdit, Me.mnuDelete, Me.mnuAttachto, Me.mnuAttachToContact, Me.mnuAttachToCompanies, Me.mnuAttachToGroups, Me.mnuAttachToProject, Me.mnuOpenParent, Me.mnuSelectTeams, Me.mnuProductListFilter, Me.mnuProductListFilterName, Me.mnuProductListFilterItemNumber, Me.mnuCreateLookupReversed, Me.mnuDockedManager, Me.mnuNewOpp, Me.mnuDuplicate, Me.mnuCustomize})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuACT, Me.ContextMenuDates, Me.ContextMenuColumns, Me.ContextMenuPanelUsersTeams, Me.ContextMenuProductList})
        Me.UiCommandManager1.Id = New System.Guid("9f4dfe19-9a69-480e-b514-32471261ac1e")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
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
        'uiOpportunityListToolbar
        '
        Me.uiOpportunityListToolbar.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiOpportunityListToolbar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiOpportunityListToolbar.CommandManager = Me.UiCommandManager1
        Me.uiOpportunityListToolbar.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNewOpp1, Me.mnuEdit1, Me.mnuCloseMultiples1, Me.mnuDelete1, Me.Separator16, Me.mnuColor1, Me.Separator17, Me.mnuDocuments1, Me.Separator18, Me.mnuQuery1, Me.Separator19, Me.mnuColumns1, Me.Separator20, Me.mnuSort1, Me.mnuGroupBy1, Me.mnuExpand2, Me.mnuCollapse2, Me.Separator21, Me.mnuOptions1, Me.Separator22, Me.mnuRefreshOpportunityList1, Me.Separator23, Me.EXPORT2EXCEL2, Me.PRINT1, Me.Separator24, Me.mnuHelp1})
        Me.uiOpportunityListToolbar.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiOpportunityListToolbar.FullRow = True
        Me.uiOpportunityListToolbar.Key = "uiOpportunityListToolbar"
        Me.uiOpportunityListToolbar.Location = New System.Drawing.Point(0, 0)
        Me.uiOpportunityListToolbar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiOpportunityListToolbar.Name = "uiOpportunityListToolbar"
        Me.uiOpportunityListToolbar.RowIndex = 0
        Me.uiOpportunityListToolbar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiOpportunityListToolbar.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiOpportunityListToolbar.Size = New System.Drawing.Size(1200, 28)
        Me.uiOpportunityListToolbar.Text = "uiOpportunityListToolbar"
        Me.uiOpportunityListToolbar.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuNewOpp1
        '
        Me.mnuNewOpp1.Key = "mnuNewOpp"
        Me.mnuNewOpp1.Name = "mnuNewOpp1"
        '
        'mnuEdit1
        '
        Me.mnuEdit1.Key = "mnuEdit"
        Me.mnuEdit1.Name = "mnuEdit1"
        '
        'mnuCloseMultiples1
        '
        Me.mnuCloseMultiples1.Key = "mnuUpdateMultiples"
        Me.mnuCloseMultiples1.Name = "mnuCloseMultiples1"
        '
        'mnuDelete1
        '
        Me.mnuDelete1.Key = "mnuDelete"
        Me.mnuDelete1.Name = "mnuDelete1"
        '
        'Separator16
        '
        Me.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator16.Key = "Separator"
        Me.Separator16.Name = "Separator16"
        '
        'mnuColor1
        '
        Me.mnuColor1.Key = "mnuColor"
        Me.mnuColor1.Name = "mnuColor1"
        '
        'Separator17
        '
        Me.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator17.Key = "Separator"
        Me.Separator17.Name = "Separator17"
        '
        'mnuDocuments1
        '
        Me.mnuDocuments1.Key = "mnuDocuments"
        Me.mnuDocuments1.Name = "mnuDocuments1"
        '
        'Separator18
        '
        Me.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator18.Key = "Separator"
        Me.Separator18.Name = "Separator18"
        '
        'mnuQuery1
        '
        Me.mnuQuery1.Key = "mnuQuery"
        Me.mnuQuery1.Name = "mnuQuery1"
        '
        'Separator19
        '
        Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator19.Key = "Separator"
        Me.Separator19.Name = "Separator19"
        '
        'mnuColumns1
        '
        Me.mnuColumns1.Key = "mnuColumns"
        Me.mnuColumns1.Name = "mnuColumns1"
        '
        'Separator20
        '
        Me.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator20.Key = "Separator"
        Me.Separator20.Name = "Separator20"
        '
        'mnuSort1
        '
        Me.mnuSort1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
        Me.mnuSort1.ControlWidth = 50
        Me.mnuSort1.Key = "mnuSort"
        Me.mnuSort1.Name = "mnuSort1"
        Me.mnuSort1.Text = "Sort"
        '
        'mnuGroupBy1
        '
        Me.mnuGroupBy1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
        Me.mnuGroupBy1.Key = "mnuGroupBy"
        Me.mnuGroupBy1.Name = "mnuGroupBy1"
        Me.mnuGroupBy1.Text = "Group"
        '
        'mnuExpand2
        '
        Me.mnuExpand2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
        Me.mnuExpand2.Key = "mnuExpand"
        Me.mnuExpand2.Name = "mnuExpand2"
        Me.mnuExpand2.Text = "Expand"
        '
        'mnuCollapse2
        '
        Me.mnuCollapse2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
        Me.mnuCollapse2.Key = "mnuCollapse"
        Me.mnuCollapse2.Name = "mnuCollapse2"
        Me.mnuCollapse2.Text = "Collapse"
        '
        'Separator21
        '
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        '
        'mnuOptions1
        '
        Me.mnuOptions1.Key = "mnuOptions"
        Me.mnuOptions1.Name = "mnuOptions1"
        '
        'Separator22
        '
        Me.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator22.Key = "Separator"
        Me.Separator22.Name = "Separator22"
        '
        'mnuRefreshOpportunityList1
        '
        Me.mnuRefreshOpportunityList1.Key = "mnuRefreshOpportunityList"
        Me.mnuRefreshOpportunityList1.Name = "mnuRefreshOpportunityList1"
        '
        'Separator23
        '
        Me.Separator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator23.Key = "Separator"
        Me.Separator23.Name = "Separator23"
        '
        'EXPORT2EXCEL2
        '
        Me.EXPORT2EXCEL2.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL2.Name = "EXPORT2EXCEL2"
        Me.EXPORT2EXCEL2.Text = "Excel"
        '
        'PRINT1
        '
        Me.PRINT1.Key = "mnuPrint"
        Me.PRINT1.Name = "PRINT1"
        '
        'Separator24
        '
        Me.Separator24.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator24.Key = "Separator"
        Me.Separator24.Name = "Separator24"
        '
        'mnuHelp1
        '
        Me.mnuHelp1.Key = "mnuHelp"
        Me.mnuHelp1.Name = "mnuHelp1"
        '
        'mnuColor
        '
        Me.mnuColor.ImageIndex = 71
        Me.mnuColor.Key = "mnuColor"
        Me.mnuColor.Name = "mnuColor"
        Me.mnuColor.Text = "Color"
        '
        'COLOR
        '
        Me.COLOR.CommandType = Janus.Windows.UI.CommandBars.CommandType.Container
        Me.COLOR.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.COLOR.ImageIndex = 71
        Me.COLOR.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.COLOR.Key = "COLOR"
        Me.COLOR.Name = "COLOR"
        Me.COLOR.Text = "Current Row Only"
        Me.COLOR.ToolTipText = "Apply Color"
        '
        'mnuRefreshOpportunityList
        '
        Me.mnuRefreshOpportunityList.ImageKey = "Refresh.bmp"
        Me.mnuRefreshOpportunityList.Key = "mnuRefreshOpportunityList"
        Me.mnuRefreshOpportunityList.Name = "mnuRefreshOpportunityList"
        Me.mnuRefreshOpportunityList.Text = "Refresh"
        Me.mnuRefreshOpportunityList.ToolTipText = "Refresh"
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "Print.bmp"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print..."
        Me.mnuPrint.ToolTipText = "Print List"
        '
        'Export
        '
        Me.Export.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPORT2EXCEL1, Me.EXPORT2EXCELCOLOR1, Me.Separator1, Me.EXPORT2OTHER1})
        Me.Export.Key = "Export"
        Me.Export.Name = "Export"
        Me.Export.Text = "Export"
        Me.Export.ToolTipText = "Export"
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
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'EXPORT2OTHER1
        '
        Me.EXPORT2OTHER1.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER1.Name = "EXPORT2OTHER1"
        '
        'FILTER
        '
        Me.FILTER.Key = "FILTER"
        Me.FILTER.Name = "FILTER"
        Me.FILTER.Text = "Filter..."
        Me.FILTER.ToolTipText = "Filter"
        '
        'FILTEROFF
        '
        Me.FILTEROFF.Key = "FILTEROFF"
        Me.FILTEROFF.Name = "FILTEROFF"
        Me.FILTEROFF.Text = "Filter Off"
        Me.FILTEROFF.ToolTipText = "Turn Filter Off"
        '
        'mnuColorRules
        '
        Me.mnuColorRules.ImageIndex = 87
        Me.mnuColorRules.Key = "mnuColorRules"
        Me.mnuColorRules.Name = "mnuColorRules"
        Me.mnuColorRules.Text = "Color Rules"
        Me.mnuColorRules.ToolTipText = "Design Color Rules..."
        '
        'mnuSort
        '
        Me.mnuSort.ImageIndex = 75
        Me.mnuSort.Key = "mnuSort"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        Me.mnuSort.ToolTipText = "Open Sort"
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageIndex = 76
        Me.mnuGroupBy.Key = "mnuGroupBy"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By..."
        Me.mnuGroupBy.ToolTipText = "Open Group By"
        '
        'mnuHeader
        '
        Me.mnuHeader.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
        Me.mnuHeader.ImageIndex = 77
        Me.mnuHeader.Key = "mnuHeader"
        Me.mnuHeader.Name = "mnuHeader"
        Me.mnuHeader.Text = "Show Header"
        Me.mnuHeader.ToolTipText = "Hide/Show Header"
        '
        'mnuAppearence
        '
        Me.mnuAppearence.ImageIndex = 79
        Me.mnuAppearence.Key = "mnuAppearence"
        Me.mnuAppearence.Name = "mnuAppearence"
        Me.mnuAppearence.Text = "Appearances.."
        Me.mnuAppearence.ToolTipText = "Change List Appearances"
        '
        'mnuExpandCollapse
        '
        Me.mnuExpandCollapse.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuExpand1, Me.mnuCollapse1})
        Me.mnuExpandCollapse.Key = "mnuExpandCollapse"
        Me.mnuExpandCollapse.Name = "mnuExpandCollapse"
        Me.mnuExpandCollapse.Text = "Expand / Collapse"
        '
        'mnuExpand1
        '
        Me.mnuExpand1.Key = "mnuExpand"
        Me.mnuExpand1.Name = "mnuExpand1"
        '
        'mnuCollapse1
        '
        Me.mnuCollapse1.Key = "mnuCollapse"
        Me.mnuCollapse1.Name = "mnuCollapse1"
        '
        'mnuExpand
        '
        Me.mnuExpand.ImageIndex = 80
        Me.mnuExpand.Key = "mnuExpand"
        Me.mnuExpand.Name = "mnuExpand"
        Me.mnuExpand.Text = "Expand All"
        Me.mnuExpand.ToolTipText = "Expand All Groups"
        '
        'mnuCollapse
        '
        Me.mnuCollapse.ImageIndex = 81
        Me.mnuCollapse.Key = "mnuCollapse"
        Me.mnuCollapse.Name = "mnuCollapse"
        Me.mnuCollapse.Text = "Collapse All"
        Me.mnuCollapse.ToolTipText = "Collapse All Groups"
        '
        'EXPORT2EXCEL
        '
        Me.EXPORT2EXCEL.ImageKey = "Export_Excel.bmp"
        Me.EXPORT2EXCEL.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Name = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Text = "To Excel"
        Me.EXPORT2EXCEL.ToolTipText = "Export to Excel"
        '
        'EXPORT2EXCELCOLOR
        '
        Me.EXPORT2EXCELCOLOR.ImageIndex = 73
        Me.EXPORT2EXCELCOLOR.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Name = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Text = "To Excel with Color"
        Me.EXPORT2EXCELCOLOR.ToolTipText = "Export to Excel with Color"
        '
        'EXPORT2OTHER
        '
        Me.EXPORT2OTHER.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Name = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Text = "Select Format"
        Me.EXPORT2OTHER.ToolTipText = "Export to other"
        '
        'RESETPANELS
        '
        Me.RESETPANELS.Key = "RESETPANELS"
        Me.RESETPANELS.Name = "RESETPANELS"
        Me.RESETPANELS.Text = "Reset Panels"
        Me.RESETPANELS.ToolTipText = "Reset the Panels"
        '
        'mnuReschedule
        '
        Me.mnuReschedule.ImageIndex = 69
        Me.mnuReschedule.Key = "mnuReschedule"
        Me.mnuReschedule.Name = "mnuReschedule"
        Me.mnuReschedule.Text = "Reschedule Activity..."
        Me.mnuReschedule.ToolTipText = "Reschedule Activities"
        '
        'ACT_ViewDetails
        '
        Me.ACT_ViewDetails.Key = "ACT_ViewDetails"
        Me.ACT_ViewDetails.Name = "ACT_ViewDetails"
        Me.ACT_ViewDetails.Text = "View Details..."
        Me.ACT_ViewDetails.ToolTipText = "View Activity Details"
        '
        'ACT_Send_activity_email
        '
        Me.ACT_Send_activity_email.Key = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Name = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Text = "Send Activity E-mail..."
        Me.ACT_Send_activity_email.ToolTipText = "Send Activity E-mail"
        '
        'mnuUpdateMultiples
        '
        Me.mnuUpdateMultiples.ImageIndex = 66
        Me.mnuUpdateMultiples.Key = "mnuUpdateMultiples"
        Me.mnuUpdateMultiples.Name = "mnuUpdateMultiples"
        Me.mnuUpdateMultiples.Text = "Update"
        Me.mnuUpdateMultiples.ToolTipText = "Update Multiples..."
        '
        'ACT_Erase_Multiple_Activities
        '
        Me.ACT_Erase_Multiple_Activities.Key = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Name = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Text = "Erase Multiple Activities"
        Me.ACT_Erase_Multiple_Activities.ToolTipText = "Erase Multiple Activities"
        '
        'mnuGotoContact
        '
        Me.mnuGotoContact.Key = "mnuGotoContact"
        Me.mnuGotoContact.Name = "mnuGotoContact"
        Me.mnuGotoContact.Text = "Go To Contact"
        Me.mnuGotoContact.ToolTipText = "Go To Contact"
        '
        'mnuCreateLookup
        '
        Me.mnuCreateLookup.ImageIndex = 67
        Me.mnuCreateLookup.Key = "mnuCreateLookup"
        Me.mnuCreateLookup.Name = "mnuCreateLookup"
        Me.mnuCreateLookup.Text = "Create Lookup"
        Me.mnuCreateLookup.ToolTipText = "Create Lookup"
        '
        'ACT_Filter_Task_list
        '
        Me.ACT_Filter_Task_list.Key = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Name = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Text = "Filter Task List..."
        Me.ACT_Filter_Task_list.ToolTipText = "Filter Task List..."
        '
        'ACT_Customize_columns
        '
        Me.ACT_Customize_columns.ImageIndex = 68
        Me.ACT_Customize_columns.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Name = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Text = "Customize Columns..."
        Me.ACT_Customize_columns.ToolTipText = "Customize Columns..."
        '
        'ACT_ReAssignUser
        '
        Me.ACT_ReAssignUser.ImageIndex = 70
        Me.ACT_ReAssignUser.Key = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Name = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Text = "Reassign Users..."
        Me.ACT_ReAssignUser.ToolTipText = "Reassign Users..."
        '
        'ACT_Help
        '
        Me.ACT_Help.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.RESETPANELS1, Me.Separator2})
        Me.ACT_Help.ImageIndex = 21
        Me.ACT_Help.Key = "ACT_Help"
        Me.ACT_Help.Name = "ACT_Help"
        Me.ACT_Help.Text = "Help for Task List Plus"
        Me.ACT_Help.ToolTipText = "Help for Task List Plus"
        '
        'RESETPANELS1
        '
        Me.RESETPANELS1.Key = "RESETPANELS"
        Me.RESETPANELS1.Name = "RESETPANELS1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'Reschedule_Calendar
        '
        Me.Reschedule_Calendar.CommandType = Janus.Windows.UI.CommandBars.CommandType.ControlContainer
        Me.Reschedule_Calendar.Key = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Name = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Text = "Reschedule"
        Me.Reschedule_Calendar.ToolTipText = "Reschedule"
        '
        'mnuACT_editMode
        '
        Me.mnuACT_editMode.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
        Me.mnuACT_editMode.ImageIndex = 84
        Me.mnuACT_editMode.Key = "mnuACT_editMode"
        Me.mnuACT_editMode.Name = "mnuACT_editMode"
        Me.mnuACT_editMode.Text = "Edit Mode"
        '
        'mnuACT_TagMode
        '
        Me.mnuACT_TagMode.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
        Me.mnuACT_TagMode.ImageIndex = 86
        Me.mnuACT_TagMode.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode.Name = "mnuACT_TagMode"
        Me.mnuACT_TagMode.Text = "Tag Mode"
        '
        'mnuACT_ExportTo
        '
        Me.mnuACT_ExportTo.ImageIndex = 88
        Me.mnuACT_ExportTo.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Name = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Text = "Export To..."
        Me.mnuACT_ExportTo.ToolTipText = "Export To..."
        '
        'mnuACT_viewCardStyle
        '
        Me.mnuACT_viewCardStyle.ImageIndex = 89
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
        Me.mnuChange.Text = "Replace Fields..."
        '
        'mnuChangePriority
        '
        Me.mnuChangePriority.Key = "mnuChangePriority"
        Me.mnuChangePriority.Name = "mnuChangePriority"
        Me.mnuChangePriority.Text = "Priority..."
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
        'mnuFilter
        '
        Me.mnuFilter.ImageIndex = 93
        Me.mnuFilter.Key = "mnuFilter"
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Text = "Filter"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.ImageIndex = 95
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.ImageIndex = 94
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        '
        'mnuColumnsBestFit
        '
        Me.mnuColumnsBestFit.ImageIndex = 96
        Me.mnuColumnsBestFit.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Name = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Text = "Best Fit"
        '
        'mnuColumnsBestFitAll
        '
        Me.mnuColumnsBestFitAll.ImageIndex = 97
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Best Fit All"
        '
        'mnuColumnsAutoFit
        '
        Me.mnuColumnsAutoFit.ImageIndex = 98
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Auto Fit (No SCroll)"
        '
        'mnuColumnsFrozen
        '
        Me.mnuColumnsFrozen.ImageIndex = 99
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
        'mnuCreateLookupReveresed
        '
        Me.mnuCreateLookupReveresed.ImageIndex = 109
        Me.mnuCreateLookupReveresed.Key = "mnuCreateLookupReveresed"
        Me.mnuCreateLookupReveresed.Name = "mnuCreateLookupReveresed"
        Me.mnuCreateLookupReveresed.Text = "Create Lookup Reversed"
        '
        'mnuColumnsAddNew
        '
        Me.mnuColumnsAddNew.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Name = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Text = "Add Column..."
        '
        'mnuDocuments
        '
        Me.mnuDocuments.ImageIndex = 36
        Me.mnuDocuments.Key = "mnuDocuments"
        Me.mnuDocuments.Name = "mnuDocuments"
        Me.mnuDocuments.Text = "Documents"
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
        Me.mnuModes.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuACT_editMode1, Me.mnuACT_TagMode1})
        Me.mnuModes.ImageIndex = 83
        Me.mnuModes.Key = "mnuModes"
        Me.mnuModes.Name = "mnuModes"
        Me.mnuModes.Text = "Modes"
        '
        'mnuACT_editMode1
        '
        Me.mnuACT_editMode1.Key = "mnuACT_editMode"
        Me.mnuACT_editMode1.Name = "mnuACT_editMode1"
        '
        'mnuACT_TagMode1
        '
        Me.mnuACT_TagMode1.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode1.Name = "mnuACT_TagMode1"
        '
        'mnuQuery
        '
        Me.mnuQuery.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuQueryNew1, Me.mnuQuerySave1, Me.Separator3, Me.mnuQueryFilterRow1, Me.Separator4, Me.mnuQueryManage1, Me.mnuQueryClear1})
        Me.mnuQuery.ImageIndex = 111
        Me.mnuQuery.Key = "mnuQuery"
        Me.mnuQuery.Name = "mnuQuery"
        Me.mnuQuery.Text = "Queries"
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
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuQueryFilterRow1
        '
        Me.mnuQueryFilterRow1.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow1.Name = "mnuQueryFilterRow1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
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
        Me.mnuQuerySave.ImageIndex = 110
        Me.mnuQuerySave.Key = "mnuQuerySave"
        Me.mnuQuerySave.Name = "mnuQuerySave"
        Me.mnuQuerySave.Text = "Save Query..."
        '
        'mnuQueryFilterRow
        '
        Me.mnuQueryFilterRow.ImageIndex = 93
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
        'mnuColumns
        '
        Me.mnuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColumnSetNew1, Me.mnuColumnSetSave1, Me.Separator5, Me.mnuColumnsCustomize1, Me.Separator6, Me.mnuColumnSetManager1})
        Me.mnuColumns.ImageKey = "Layouts.bmp"
        Me.mnuColumns.Key = "mnuColumns"
        Me.mnuColumns.Name = "mnuColumns"
        Me.mnuColumns.Text = "Columns"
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
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuColumnsCustomize1
        '
        Me.mnuColumnsCustomize1.Key = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize1.Name = "mnuColumnsCustomize1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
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
        Me.mnuColumnSetSave.ImageIndex = 110
        Me.mnuColumnSetSave.Key = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Name = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Text = "Save Column Set"
        '
        'mnuColumnsCustomize
        '
        Me.mnuColumnsCustomize.ImageIndex = 68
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
        'mnuColumnsDuplicate
        '
        Me.mnuColumnsDuplicate.Key = "mnuColumnsDuplicate"
        Me.mnuColumnsDuplicate.Name = "mnuColumnsDuplicate"
        Me.mnuColumnsDuplicate.Text = "Duplicate Column"
        '
        'mnuOptions
        '
        Me.mnuOptions.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuACT_editMode2, Me.mnuACT_TagMode2, Me.Separator7, Me.mnuHeader1, Me.mnuAppearence1, Me.Separator8, Me.mnuACT_ExportTo1, Me.mnuACT_viewCardStyle1, Me.Separator10, Me.mnuACT_viewToolbar1, Me.RESETPANELS2})
        Me.mnuOptions.ImageKey = "panel_Options.bmp"
        Me.mnuOptions.Key = "mnuOptions"
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Text = "Settings"
        '
        'mnuACT_editMode2
        '
        Me.mnuACT_editMode2.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuACT_editMode2.Key = "mnuACT_editMode"
        Me.mnuACT_editMode2.Name = "mnuACT_editMode2"
        '
        'mnuACT_TagMode2
        '
        Me.mnuACT_TagMode2.Key = "mnuACT_TagMode"
        Me.mnuACT_TagMode2.Name = "mnuACT_TagMode2"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuHeader1
        '
        Me.mnuHeader1.Key = "mnuHeader"
        Me.mnuHeader1.Name = "mnuHeader1"
        '
        'mnuAppearence1
        '
        Me.mnuAppearence1.Key = "mnuAppearence"
        Me.mnuAppearence1.Name = "mnuAppearence1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'mnuACT_ExportTo1
        '
        Me.mnuACT_ExportTo1.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo1.Name = "mnuACT_ExportTo1"
        '
        'mnuACT_viewCardStyle1
        '
        Me.mnuACT_viewCardStyle1.Key = "mnuACT_viewCardStyle"
        Me.mnuACT_viewCardStyle1.Name = "mnuACT_viewCardStyle1"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuACT_viewToolbar1
        '
        Me.mnuACT_viewToolbar1.Key = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar1.Name = "mnuACT_viewToolbar1"
        '
        'RESETPANELS2
        '
        Me.RESETPANELS2.Key = "RESETPANELS"
        Me.RESETPANELS2.Name = "RESETPANELS2"
        '
        'mnuHelp
        '
        Me.mnuHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuHelpInteractive1, Me.mnuHelpPDF1, Me.Separator11, Me.mnuHelpForum1, Me.Separator12, Me.mnuAbout1})
        Me.mnuHelp.ImageIndex = 114
        Me.mnuHelp.Key = "mnuHelp"
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Help"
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
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'mnuHelpForum1
        '
        Me.mnuHelpForum1.Key = "mnuHelpForum"
        Me.mnuHelpForum1.Name = "mnuHelpForum1"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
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
        Me.mnuHelpPDF.ImageIndex = 113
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
        'mnuAbout
        '
        Me.mnuAbout.ImageIndex = 82
        Me.mnuAbout.Key = "mnuAbout"
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "About..."
        '
        'mnuEdit
        '
        Me.mnuEdit.ImageIndex = 1
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        '
        'mnuDelete
        '
        Me.mnuDelete.ImageIndex = 38
        Me.mnuDelete.Key = "mnuDelete"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "Delete"
        '
        'mnuAttachto
        '
        Me.mnuAttachto.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAttachToProject1, Me.Separator15, Me.mnuAttachToContact1, Me.mnuAttachToCompanies1, Me.mnuAttachToGroups1})
        Me.mnuAttachto.Key = "mnuAttachto"
        Me.mnuAttachto.Name = "mnuAttachto"
        Me.mnuAttachto.Text = "Attach to"
        '
        'mnuAttachToProject1
        '
        Me.mnuAttachToProject1.Key = "mnuAttachToProject"
        Me.mnuAttachToProject1.Name = "mnuAttachToProject1"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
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
        'mnuOpenParent
        '
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "View Project..."
        '
        'mnuSelectTeams
        '
        Me.mnuSelectTeams.ImageIndex = 70
        Me.mnuSelectTeams.Key = "mnuSelectTeams"
        Me.mnuSelectTeams.Name = "mnuSelectTeams"
        Me.mnuSelectTeams.Text = "Select Teams"
        '
        'mnuProductListFilter
        '
        Me.mnuProductListFilter.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuProductListFilterName1, Me.mnuProductListFilterItemNumber1})
        Me.mnuProductListFilter.Key = "mnuProductListFilter"
        Me.mnuProductListFilter.Name = "mnuProductListFilter"
        Me.mnuProductListFilter.Text = "Display Products by"
        '
        'mnuProductListFilterName1
        '
        Me.mnuProductListFilterName1.Key = "mnuProductListFilterName"
        Me.mnuProductListFilterName1.Name = "mnuProductListFilterName1"
        '
        'mnuProductListFilterItemNumber1
        '
        Me.mnuProductListFilterItemNumber1.Key = "mnuProductListFilterItemNumber"
        Me.mnuProductListFilterItemNumber1.Name = "mnuProductListFilterItemNumber1"
        '
        'mnuProductListFilterName
        '
        Me.mnuProductListFilterName.Key = "mnuProductListFilterName"
        Me.mnuProductListFilterName.Name = "mnuProductListFilterName"
        Me.mnuProductListFilterName.Text = "Product Name"
        '
        'mnuProductListFilterItemNumber
        '
        Me.mnuProductListFilterItemNumber.Key = "mnuProductListFilterItemNumber"
        Me.mnuProductListFilterItemNumber.Name = "mnuProductListFilterItemNumber"
        Me.mnuProductListFilterItemNumber.Text = "Item Number"
        '
        'mnuCreateLookupReversed
        '
        Me.mnuCreateLookupReversed.Key = "mnuCreateLookupReversed"
        Me.mnuCreateLookupReversed.Name = "mnuCreateLookupReversed"
        Me.mnuCreateLookupReversed.Text = "Create Lookup Reversed"
        '
        'mnuDockedManager
        '
        Me.mnuDockedManager.Key = "mnuDockedManager"
        Me.mnuDockedManager.Name = "mnuDockedManager"
        Me.mnuDockedManager.Text = "Panel Manager"
        '
        'mnuNewOpp
        '
        Me.mnuNewOpp.ImageIndex = 0
        Me.mnuNewOpp.Key = "mnuNewOpp"
        Me.mnuNewOpp.Name = "mnuNewOpp"
        Me.mnuNewOpp.Text = "New"
        '
        'mnuDuplicate
        '
        Me.mnuDuplicate.Key = "mnuDuplicate"
        Me.mnuDuplicate.Name = "mnuDuplicate"
        Me.mnuDuplicate.Text = "Duplicate"
        '
        'mnuCustomize
        '
        Me.mnuCustomize.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ACT_Customize_columns3, Me.mnuSort2, Me.mnuGroupBy2})
        Me.mnuCustomize.Key = "mnuCustomize"
        Me.mnuCustomize.Name = "mnuCustomize"
        Me.mnuCustomize.Text = "Customize"
        '
        'ACT_Customize_columns3
        '
        Me.ACT_Customize_columns3.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns3.Name = "ACT_Customize_columns3"
        Me.ACT_Customize_columns3.Text = "Columns..."
        '
        'mnuSort2
        '
        Me.mnuSort2.Key = "mnuSort"
        Me.mnuSort2.Name = "mnuSort2"
        '
        'mnuGroupBy2
        '
        Me.mnuGroupBy2.Key = "mnuGroupBy"
        Me.mnuGroupBy2.Name = "mnuGroupBy2"
        '
        'ContextMenuACT
        '
        Me.ContextMenuACT.CommandManager = Me.UiCommandManager1
        Me.ContextMenuACT.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNewOpp2, Me.mnuEdit2, Me.mnuCloseMultiples2, Me.mnuDelete2, Me.mnuDuplicate1, Me.Separator28, Me.ACT_Goto_contact1, Me.ACT_Create_lookup1, Me.mnuACT_Create_lookupReveresed1, Me.Separator29, Me.mnuQuery2, Me.mnuCustomize1, Me.Separator30, Me.mnuACT_viewToolbar2, Me.RESETPANELS3, Me.Separator31, Me.mnuPrint1})
        Me.ContextMenuACT.Key = "ContextMenuACT"
        Me.ContextMenuACT.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'mnuNewOpp2
        '
        Me.mnuNewOpp2.Key = "mnuNewOpp"
        Me.mnuNewOpp2.Name = "mnuNewOpp2"
        '
        'mnuEdit2
        '
        Me.mnuEdit2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextOnly
        Me.mnuEdit2.Key = "mnuEdit"
        Me.mnuEdit2.Name = "mnuEdit2"
        '
        'mnuCloseMultiples2
        '
        Me.mnuCloseMultiples2.Key = "mnuUpdateMultiples"
        Me.mnuCloseMultiples2.Name = "mnuCloseMultiples2"
        '
        'mnuDelete2
        '
        Me.mnuDelete2.Key = "mnuDelete"
        Me.mnuDelete2.Name = "mnuDelete2"
        '
        'mnuDuplicate1
        '
        Me.mnuDuplicate1.Key = "mnuDuplicate"
        Me.mnuDuplicate1.Name = "mnuDuplicate1"
        '
        'Separator28
        '
        Me.Separator28.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator28.Key = "Separator"
        Me.Separator28.Name = "Separator28"
        '
        'ACT_Goto_contact1
        '
        Me.ACT_Goto_contact1.Key = "mnuGotoContact"
        Me.ACT_Goto_contact1.Name = "ACT_Goto_contact1"
        '
        'ACT_Create_lookup1
        '
        Me.ACT_Create_lookup1.Key = "mnuCreateLookup"
        Me.ACT_Create_lookup1.Name = "ACT_Create_lookup1"
        '
        'mnuACT_Create_lookupReveresed1
        '
        Me.mnuACT_Create_lookupReveresed1.Key = "mnuCreateLookupReveresed"
        Me.mnuACT_Create_lookupReveresed1.Name = "mnuACT_Create_lookupReveresed1"
        '
        'Separator29
        '
        Me.Separator29.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator29.Key = "Separator"
        Me.Separator29.Name = "Separator29"
        '
        'mnuQuery2
        '
        Me.mnuQuery2.Key = "mnuQuery"
        Me.mnuQuery2.Name = "mnuQuery2"
        '
        'mnuCustomize1
        '
        Me.mnuCustomize1.Key = "mnuCustomize"
        Me.mnuCustomize1.Name = "mnuCustomize1"
        '
        'Separator30
        '
        Me.Separator30.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator30.Key = "Separator"
        Me.Separator30.Name = "Separator30"
        '
        'mnuACT_viewToolbar2
        '
        Me.mnuACT_viewToolbar2.Key = "mnuACT_viewToolbar"
        Me.mnuACT_viewToolbar2.Name = "mnuACT_viewToolbar2"
        '
        'RESETPANELS3
        '
        Me.RESETPANELS3.Key = "RESETPANELS"
        Me.RESETPANELS3.Name = "RESETPANELS3"
        '
        'Separator31
        '
        Me.Separator31.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator31.Key = "Separator"
        Me.Separator31.Name = "Separator31"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'ContextMenuDates
        '
        Me.ContextMenuDates.CommandManager = Me.UiCommandManager1
        Me.ContextMenuDates.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectNone1, Me.Separator32, Me.mnuSelectMultiple1, Me.Separator33, Me.mnuSelectorRefresh1})
        Me.ContextMenuDates.Key = "ContextMenuDates"
        Me.ContextMenuDates.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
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
        'Separator32
        '
        Me.Separator32.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator32.Key = "Separator"
        Me.Separator32.Name = "Separator32"
        '
        'mnuSelectMultiple1
        '
        Me.mnuSelectMultiple1.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple1.Name = "mnuSelectMultiple1"
        '
        'Separator33
        '
        Me.Separator33.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator33.Key = "Separator"
        Me.Separator33.Name = "Separator33"
        '
        'mnuSelectorRefresh1
        '
        Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
        '
        'ContextMenuColumns
        '
        Me.ContextMenuColumns.CommandManager = Me.UiCommandManager1
        Me.ContextMenuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator34, Me.mnuColumnsBestFitAll1, Me.mnuColumnsAutoFit1, Me.Separator35, Me.mnuColumnEditDetails1, Me.mnuColumnsAddNew1, Me.mnuColumnsDuplicate1, Me.mnuColumnsFrozen1, Me.Separator36, Me.ACT_Customize_columns2})
        Me.ContextMenuColumns.Key = "ContextMenuColumns"
        Me.ContextMenuColumns.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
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
        'Separator34
        '
        Me.Separator34.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator34.Key = "Separator"
        Me.Separator34.Name = "Separator34"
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
        'Separator35
        '
        Me.Separator35.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator35.Key = "Separator"
        Me.Separator35.Name = "Separator35"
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
        'mnuColumnsDuplicate1
        '
        Me.mnuColumnsDuplicate1.Key = "mnuColumnsDuplicate"
        Me.mnuColumnsDuplicate1.Name = "mnuColumnsDuplicate1"
        '
        'mnuColumnsFrozen1
        '
        Me.mnuColumnsFrozen1.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen1.Name = "mnuColumnsFrozen1"
        '
        'Separator36
        '
        Me.Separator36.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator36.Key = "Separator"
        Me.Separator36.Name = "Separator36"
        '
        'ACT_Customize_columns2
        '
        Me.ACT_Customize_columns2.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns2.Name = "ACT_Customize_columns2"
        '
        'ContextMenuPanelUsersTeams
        '
        Me.ContextMenuPanelUsersTeams.CommandManager = Me.UiCommandManager1
        Me.ContextMenuPanelUsersTeams.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll2, Me.mnuSelectNone2, Me.mnuSelectTeams1, Me.Separator37, Me.mnuSelectorRefresh2})
        Me.ContextMenuPanelUsersTeams.Key = "ContextMenuPanelUsersTeams"
        '
        'mnuSelectAll2
        '
        Me.mnuSelectAll2.Key = "mnuSelectAll"
        Me.mnuSelectAll2.Name = "mnuSelectAll2"
        '
        'mnuSelectNone2
        '
        Me.mnuSelectNone2.Key = "mnuSelectNone"
        Me.mnuSelectNone2.Name = "mnuSelectNone2"
        '
        'mnuSelectTeams1
        '
        Me.mnuSelectTeams1.Key = "mnuSelectTeams"
        Me.mnuSelectTeams1.Name = "mnuSelectTeams1"
        '
        'Separator37
        '
        Me.Separator37.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator37.Key = "Separator"
        Me.Separator37.Name = "Separator37"
        '
        'mnuSelectorRefresh2
        '
        Me.mnuSelectorRefresh2.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh2.Name = "mnuSelectorRefresh2"
        '
        'ContextMenuProductList
        '
        Me.ContextMenuProductList.CommandManager = Me.UiCommandManager1
        Me.ContextMenuProductList.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll3, Me.mnuSelectNone3, Me.Separator38, Me.mnuProductListFilter1, Me.Separator39, Me.mnuSelectMultiple2, Me.Separator40, Me.mnuSelectorRefresh3})
        Me.ContextMenuProductList.Key = "ContextMenuProductList"
        '
        'mnuSelectAll3
        '
        Me.mnuSelectAll3.Key = "mnuSelectAll"
        Me.mnuSelectAll3.Name = "mnuSelectAll3"
        '
        'mnuSelectNone3
        '
        Me.mnuSelectNone3.Key = "mnuSelectNone"
        Me.mnuSelectNone3.Name = "mnuSelectNone3"
        '
        'Separator38
        '
        Me.Separator38.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator38.Key = "Separator"
        Me.Separator38.Name = "Separator38"
        '
        'mnuProductListFilter1
        '
        Me.mnuProductListFilter1.Key = "mnuProductListFilter"
        Me.mnuProductListFilter1.Name = "mnuProductListFilter1"
        '
        'Separator39
        '
        Me.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator39.Key = "Separator"
        Me.Separator39.Name = "Separator39"
        '
        'mnuSelectMultiple2
        '
        Me.mnuSelectMultiple2.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple2.Name = "mnuSelectMultiple2"
        '
        'Separator40
        '
        Me.Separator40.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator40.Key = "Separator"
        Me.Separator40.Name = "Separator40"
        '
        'mnuSelectorRefresh3
        '
        Me.mnuSelectorRefresh3.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh3.Name = "mnuSelectorRefresh3"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "new.bmp")
        Me.imgMenu.Images.SetKeyName(1, "edit.bmp")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "ACT_Print.bmp")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "ACT_Document.bmp")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "Delete.bmp")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "ACT_Customize_columns.bmp")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "Clear_activity.bmp")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "ACT_Layouts_Customize.bmp")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "ACT_Apply_color.bmp")
        Me.imgMenu.Images.SetKeyName(72, "ACT_ExportExcel.bmp")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "ACT_Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(75, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "PlusSign.bmp")
        Me.imgMenu.Images.SetKeyName(81, "MinusSign.bmp")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "")
        Me.imgMenu.Images.SetKeyName(94, "ACT_Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(95, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "OpportunityLookupContact16_Reveresed.bmp")
        Me.imgMenu.Images.SetKeyName(110, "ACT_querySave.bmp")
        Me.imgMenu.Images.SetKeyName(111, "ACT_AdvancedQuery.bmp")
        Me.imgMenu.Images.SetKeyName(112, "ACT_Options.bmp")
        Me.imgMenu.Images.SetKeyName(113, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(114, "Help_INteractive.bmp")
        Me.imgMenu.Images.SetKeyName(115, "Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(116, "Query.bmp")
        Me.imgMenu.Images.SetKeyName(117, "panel_Options.bmp")
        Me.imgMenu.Images.SetKeyName(118, "Export_Excel.bmp")
        Me.imgMenu.Images.SetKeyName(119, "Print.bmp")
        Me.imgMenu.Images.SetKeyName(120, "Layouts.bmp")
        Me.imgMenu.Images.SetKeyName(121, "TagMode.bmp")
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
        Me.RightRebar1.Location = New System.Drawing.Point(978, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 608)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uiOpportunityListToolbar})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.uiOpportunityListToolbar)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.TopRebar1.Size = New System.Drawing.Size(1200, 28)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuLookupReveresed1
        '
        Me.mnuLookupReveresed1.Key = "mnuACT_Create_lookupReveresed"
        Me.mnuLookupReveresed1.Name = "mnuLookupReveresed1"
        '
        'GridEXColorRules
        '
        Me.GridEXColorRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXColorRules.ColumnAutoResize = True
        Me.GridEXColorRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXColorRules_DesignTimeLayout.LayoutString = resources.GetString("GridEXColorRules_DesignTimeLayout.LayoutString")
        Me.GridEXColorRules.DesignTimeLayout = GridEXColorRules_DesignTimeLayout
        Me.GridEXColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXColorRules.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXColorRules.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXColorRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXColorRules.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXColorRules.GroupByBoxVisible = False
        Me.GridEXColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEXColorRules.Name = "GridEXColorRules"
        Me.GridEXColorRules.Size = New System.Drawing.Size(177, 127)
        Me.GridEXColorRules.TabIndex = 2
        Me.GridEXColorRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXStatus
        '
        Me.GridEXStatus.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXStatus.ColumnAutoResize = True
        Me.GridEXStatus.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXStatus_DesignTimeLayout.LayoutString = resources.GetString("GridEXStatus_DesignTimeLayout.LayoutString")
        Me.GridEXStatus.DesignTimeLayout = GridEXStatus_DesignTimeLayout
        Me.GridEXStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXStatus.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXStatus.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXStatus.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXStatus.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXStatus.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXStatus.GroupByBoxVisible = False
        Me.GridEXStatus.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithPartialWord
        Me.GridEXStatus.Location = New System.Drawing.Point(0, 0)
        Me.GridEXStatus.Name = "GridEXStatus"
        Me.GridEXStatus.Size = New System.Drawing.Size(199, 127)
        Me.GridEXStatus.TabIndex = 4
        Me.GridEXStatus.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXDateRange
        '
        Me.GridEXDateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXDateRange.ColumnAutoResize = True
        Me.GridEXDateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXDateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEXDateRange_DesignTimeLayout.LayoutString")
        Me.GridEXDateRange.DesignTimeLayout = GridEXDateRange_DesignTimeLayout
        Me.GridEXDateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXDateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXDateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXDateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXDateRange.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXDateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXDateRange.GroupByBoxVisible = False
        Me.GridEXDateRange.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXDateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithPartialWord
        Me.GridEXDateRange.Location = New System.Drawing.Point(0, 0)
        Me.GridEXDateRange.Name = "GridEXDateRange"
        Me.GridEXDateRange.Size = New System.Drawing.Size(198, 127)
        Me.GridEXDateRange.TabIndex = 5
        Me.GridEXDateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEXAvailUsers
        '
        Me.GridEXAvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXAvailUsers.ColumnAutoResize = True
        Me.GridEXAvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXAvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEXAvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEXAvailUsers.DesignTimeLayout = GridEXAvailUsers_DesignTimeLayout
        Me.GridEXAvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXAvailUsers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXAvailUsers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXAvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXAvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXAvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXAvailUsers.GroupByBoxVisible = False
        Me.GridEXAvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEXAvailUsers.Location = New System.Drawing.Point(0, 0)
        Me.GridEXAvailUsers.Name = "GridEXAvailUsers"
        Me.GridEXAvailUsers.Size = New System.Drawing.Size(198, 127)
        Me.GridEXAvailUsers.TabIndex = 4
        Me.GridEXAvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEX_Options
        '
        Me.GridEX_Options.ColumnAutoResize = True
        Me.GridEX_Options.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Options_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Options_DesignTimeLayout.LayoutString")
        Me.GridEX_Options.DesignTimeLayout = GridEX_Options_DesignTimeLayout
        Me.GridEX_Options.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Options.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Options.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_Options.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Options.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Options.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Options.GroupByBoxVisible = False
        Me.GridEX_Options.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Options.Name = "GridEX_Options"
        Me.GridEX_Options.Size = New System.Drawing.Size(116, 143)
        Me.GridEX_Options.TabIndex = 4
        Me.GridEX_Options.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2000
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.ImageList = Me.ImgPanels
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        Me.UiPanelGroup2.Id = New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee")
        Me.uiPanelDates.Id = New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelDates)
        Me.uiPanelStatus.Id = New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelStatus)
        Me.uiPanelProductList.Id = New System.Guid("087d4aa3-c429-4eb3-a9e6-9edc5e732624")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelProductList)
        Me.uiPanelProcess.Id = New System.Guid("7df42204-6521-4e3c-b0ad-4e58b1f31bd8")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelProcess)
        Me.uiPanelUsers.Id = New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelUsers)
        Me.uiPanelColorRules.Id = New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e")
        Me.UiPanelGroup2.Panels.Add(Me.uiPanelColorRules)
        Me.UiPanelManager1.Panels.Add(Me.UiPanelGroup2)
        Me.uiPanelFilter.Id = New System.Guid("8d98487b-aa34-43df-86a3-935e8e14a9b0")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelFilter)
        '
        'Design Time Panel Info:
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed, Janus.Windows.UI.Dock.PanelDockStyle.Bottom, False, New System.Drawing.Size(1200, 155), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 201, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("087d4aa3-c429-4eb3-a9e6-9edc5e732624"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("7df42204-6521-4e3c-b0ad-4e58b1f31bd8"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 200, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e"), New System.Guid("e2e23414-e9ba-4776-9564-512277b31bee"), 179, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("d083df44-7ae4-421a-8aa8-3813270eb2b9"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(200, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("ec366820-9db6-4ec7-a5c3-4c62cc0d96d7"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(200, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("fd600d05-8038-4300-afcf-4a8b303e2da1"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(874, 256), False)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("8d98487b-aa34-43df-86a3-935e8e14a9b0"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(1200, 55), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a9c5f41c-bc1b-44e7-ade9-395339652858"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1c8a10c8-b3b8-4324-9ebd-dec5079d834e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8f935947-98fe-4c9a-b8c2-318b2b23aeca"), New System.Drawing.Point(100, 100), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("99e05f4f-c114-4bb5-9a1c-51105e026a30"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("046b5b6c-30f8-4f22-8ab0-51e6d130deb4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a482572c-6beb-4697-96dc-f8f70f798410"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("21ac1058-d783-4d58-9fa1-3ee531c5abcb"), New System.Drawing.Point(88, 116), New System.Drawing.Size(176, 176), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("19776e06-479a-48d6-887f-a63b51280f2a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("d6fa9799-7ebd-4b79-a7ee-dfef4820a22e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a39d3be1-3877-47ca-b68d-5c56c9820fbb"), New System.Drawing.Point(66, 87), New System.Drawing.Size(194, 194), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("fdfbb646-6073-47b5-baae-64f76d5955d8"), New System.Drawing.Point(22, 29), New System.Drawing.Size(194, 194), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8b07fde5-96aa-4440-83ab-91e44e1a17e8"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("7df42204-6521-4e3c-b0ad-4e58b1f31bd8"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("11cfe757-7968-4f6e-993b-3bfe0aded82c"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8d98487b-aa34-43df-86a3-935e8e14a9b0"), New System.Drawing.Point(44, 58), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("087d4aa3-c429-4eb3-a9e6-9edc5e732624"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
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
        Me.ImgPanels.Images.SetKeyName(4, "PullDownTabHorz.bmp")
        Me.ImgPanels.Images.SetKeyName(5, "PullDownTabVert.bmp")
        Me.ImgPanels.Images.SetKeyName(6, "panel_Dates.bmp")
        Me.ImgPanels.Images.SetKeyName(7, "panel_Color.bmp")
        Me.ImgPanels.Images.SetKeyName(8, "PullDown.bmp")
        Me.ImgPanels.Images.SetKeyName(9, "PullUp.bmp")
        Me.ImgPanels.Images.SetKeyName(10, "panel_Users.bmp")
        '
        'UiPanelGroup2
        '
        Me.UiPanelGroup2.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiPanelGroup2.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed
        Me.UiPanelGroup2.Location = New System.Drawing.Point(0, 253)
        Me.UiPanelGroup2.Name = "UiPanelGroup2"
        Me.UiPanelGroup2.Size = New System.Drawing.Size(1200, 155)
        Me.UiPanelGroup2.TabIndex = 5
        '
        'uiPanelDates
        '
        Me.uiPanelDates.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelDates.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelDates.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelDates.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelDates.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDates.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelDates.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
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
        Me.uiPanelDatesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelDatesContainer.Name = "uiPanelDatesContainer"
        Me.uiPanelDatesContainer.Size = New System.Drawing.Size(198, 127)
        Me.uiPanelDatesContainer.TabIndex = 0
        '
        'uiPanelStatus
        '
        Me.uiPanelStatus.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelStatus.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelStatus.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelStatus.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelStatus.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelStatus.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelStatus.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelStatus.ImageKey = "panel_Options.bmp"
        Me.uiPanelStatus.InnerContainer = Me.uiPanelStatusContainer
        Me.uiPanelStatus.Location = New System.Drawing.Point(204, 4)
        Me.uiPanelStatus.Name = "uiPanelStatus"
        Me.uiPanelStatus.Size = New System.Drawing.Size(201, 151)
        Me.uiPanelStatus.TabIndex = 0
        Me.uiPanelStatus.Text = "Status"
        '
        'uiPanelStatusContainer
        '
        Me.uiPanelStatusContainer.Controls.Add(Me.GridEXStatus)
        Me.uiPanelStatusContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelStatusContainer.Name = "uiPanelStatusContainer"
        Me.uiPanelStatusContainer.Size = New System.Drawing.Size(199, 127)
        Me.uiPanelStatusContainer.TabIndex = 0
        '
        'uiPanelProductList
        '
        Me.uiPanelProductList.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelProductList.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelProductList.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelProductList.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelProductList.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelProductList.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelProductList.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelProductList.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelProductList.ImageKey = "panel_Priorities.bmp"
        Me.uiPanelProductList.InnerContainer = Me.uiPanelProductListContainer
        Me.uiPanelProductList.Location = New System.Drawing.Point(409, 4)
        Me.uiPanelProductList.Name = "uiPanelProductList"
        Me.uiPanelProductList.Size = New System.Drawing.Size(200, 151)
        Me.uiPanelProductList.TabIndex = 4
        Me.uiPanelProductList.Text = "Product List"
        '
        'uiPanelProductListContainer
        '
        Me.uiPanelProductListContainer.Controls.Add(Me.GridEXProductList)
        Me.uiPanelProductListContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelProductListContainer.Name = "uiPanelProductListContainer"
        Me.uiPanelProductListContainer.Size = New System.Drawing.Size(198, 127)
        Me.uiPanelProductListContainer.TabIndex = 0
        '
        'GridEXProductList
        '
        Me.GridEXProductList.BackColor = System.Drawing.Color.White
        Me.GridEXProductList.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXProductList.ColumnAutoResize = True
        Me.GridEXProductList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXProductList_DesignTimeLayout.LayoutString = resources.GetString("GridEXProductList_DesignTimeLayout.LayoutString")
        Me.GridEXProductList.DesignTimeLayout = GridEXProductList_DesignTimeLayout
        Me.GridEXProductList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXProductList.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXProductList.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXProductList.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXProductList.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXProductList.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXProductList.GroupByBoxVisible = False
        Me.GridEXProductList.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEXProductList.Location = New System.Drawing.Point(0, 0)
        Me.GridEXProductList.Name = "GridEXProductList"
        Me.GridEXProductList.Size = New System.Drawing.Size(198, 127)
        Me.GridEXProductList.TabIndex = 5
        Me.GridEXProductList.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiPanelProcess
        '
        Me.uiPanelProcess.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelProcess.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelProcess.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelProcess.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelProcess.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelProcess.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelProcess.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelProcess.ImageKey = "panel_Types.bmp"
        Me.uiPanelProcess.InnerContainer = Me.uiPanelProcessContainer
        Me.uiPanelProcess.Location = New System.Drawing.Point(613, 4)
        Me.uiPanelProcess.Name = "uiPanelProcess"
        Me.uiPanelProcess.Size = New System.Drawing.Size(200, 151)
        Me.uiPanelProcess.TabIndex = 4
        Me.uiPanelProcess.Text = "Stage List"
        '
        'uiPanelProcessContainer
        '
        Me.uiPanelProcessContainer.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelProcessContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelProcessContainer.Name = "uiPanelProcessContainer"
        Me.uiPanelProcessContainer.Size = New System.Drawing.Size(198, 127)
        Me.uiPanelProcessContainer.TabIndex = 0
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelUsers.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelUsers.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelUsers.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelUsers.FloatingLocation = New System.Drawing.Point(66, 87)
        Me.uiPanelUsers.FloatingSize = New System.Drawing.Size(194, 194)
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(817, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(200, 151)
        Me.uiPanelUsers.TabIndex = 4
        Me.uiPanelUsers.Text = "Record Manager"
        '
        'uiPanelUsersContainer
        '
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEXAvailUsers)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(198, 127)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelColorRules.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelColorRules.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.VisualStudio2005
        Me.uiPanelColorRules.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPanelColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(1021, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(179, 151)
        Me.uiPanelColorRules.TabIndex = 1
        Me.uiPanelColorRules.Text = "Color Rules"
        '
        'uiPanelColorRulesContainer
        '
        Me.uiPanelColorRulesContainer.Controls.Add(Me.GridEXColorRules)
        Me.uiPanelColorRulesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelColorRulesContainer.Name = "uiPanelColorRulesContainer"
        Me.uiPanelColorRulesContainer.Size = New System.Drawing.Size(177, 127)
        Me.uiPanelColorRulesContainer.TabIndex = 0
        '
        'uiPanelFilter
        '
        Me.uiPanelFilter.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uiPanelFilter.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.FloatingLocation = New System.Drawing.Point(44, 58)
        Me.uiPanelFilter.InnerContainer = Me.uiPanelFilterContainer
        Me.uiPanelFilter.Location = New System.Drawing.Point(0, 73)
        Me.uiPanelFilter.Name = "uiPanelFilter"
        Me.uiPanelFilter.Size = New System.Drawing.Size(1200, 55)
        Me.uiPanelFilter.TabIndex = 4
        Me.uiPanelFilter.Text = "Filter"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uiPanelFilterContainer.Controls.Add(Me.FilterEditor1)
        Me.uiPanelFilterContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(1198, 49)
        Me.uiPanelFilterContainer.TabIndex = 0
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutoApply = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditor1.DefaultConditionOperator = Janus.Data.ConditionOperator.BeginsWith
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditor1.Location = New System.Drawing.Point(0, 0)
        Me.FilterEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(16, 45)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(1198, 49)
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'PanelTagMode
        '
        Me.PanelTagMode.BackColor = System.Drawing.SystemColors.Info
        Me.PanelTagMode.Controls.Add(Me.Label2)
        Me.PanelTagMode.Controls.Add(Me.UibtnCloseTagMode)
        Me.PanelTagMode.Controls.Add(Me.uiBtnRemoveSelected)
        Me.PanelTagMode.Controls.Add(Me.uibtnUntagAll)
        Me.PanelTagMode.Controls.Add(Me.uibuttonLookupSelected)
        Me.PanelTagMode.Controls.Add(Me.lblSelectedText)
        Me.PanelTagMode.Controls.Add(Me.uiButtonTagAll)
        Me.PanelTagMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTagMode.Location = New System.Drawing.Point(0, 28)
        Me.PanelTagMode.Name = "PanelTagMode"
        Me.PanelTagMode.Size = New System.Drawing.Size(1200, 45)
        Me.PanelTagMode.TabIndex = 14
        Me.PanelTagMode.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageKey = "TagMode.bmp"
        Me.Label2.ImageList = Me.imgMenu
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 32)
        Me.Label2.TabIndex = 13
        '
        'UibtnCloseTagMode
        '
        Me.UibtnCloseTagMode.Location = New System.Drawing.Point(37, 11)
        Me.UibtnCloseTagMode.Name = "UibtnCloseTagMode"
        Me.UibtnCloseTagMode.Size = New System.Drawing.Size(112, 25)
        Me.UibtnCloseTagMode.TabIndex = 12
        Me.UibtnCloseTagMode.Text = "Close Tag Mode"
        '
        'uiBtnRemoveSelected
        '
        Me.uiBtnRemoveSelected.Location = New System.Drawing.Point(471, 11)
        Me.uiBtnRemoveSelected.Name = "uiBtnRemoveSelected"
        Me.uiBtnRemoveSelected.Size = New System.Drawing.Size(115, 25)
        Me.uiBtnRemoveSelected.TabIndex = 4
        Me.uiBtnRemoveSelected.Text = "Remove Selected"
        '
        'uibtnUntagAll
        '
        Me.uibtnUntagAll.Location = New System.Drawing.Point(244, 11)
        Me.uibtnUntagAll.Name = "uibtnUntagAll"
        Me.uibtnUntagAll.Size = New System.Drawing.Size(64, 25)
        Me.uibtnUntagAll.TabIndex = 2
        Me.uibtnUntagAll.Text = "Untag All"
        '
        'uibuttonLookupSelected
        '
        Me.uibuttonLookupSelected.Location = New System.Drawing.Point(350, 11)
        Me.uibuttonLookupSelected.Name = "uibuttonLookupSelected"
        Me.uibuttonLookupSelected.Size = New System.Drawing.Size(115, 25)
        Me.uibuttonLookupSelected.TabIndex = 3
        Me.uibuttonLookupSelected.Text = "Lookup Selected"
        '
        'lblSelectedText
        '
        Me.lblSelectedText.Location = New System.Drawing.Point(612, 16)
        Me.lblSelectedText.Name = "lblSelectedText"
        Me.lblSelectedText.Size = New System.Drawing.Size(200, 16)
        Me.lblSelectedText.TabIndex = 7
        Me.lblSelectedText.Text = "Label2"
        '
        'uiButtonTagAll
        '
        Me.uiButtonTagAll.Location = New System.Drawing.Point(174, 11)
        Me.uiButtonTagAll.Name = "uiButtonTagAll"
        Me.uiButtonTagAll.Size = New System.Drawing.Size(64, 25)
        Me.uiButtonTagAll.TabIndex = 1
        Me.uiButtonTagAll.Text = "Tag All"
        '
        'uiPanelOpportunities
        '
        Me.uiPanelOpportunities.BackColor = System.Drawing.Color.White
        Me.uiPanelOpportunities.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.uiPanelOpportunities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiPanelOpportunities.Location = New System.Drawing.Point(0, 128)
        Me.uiPanelOpportunities.Name = "uiPanelOpportunities"
        Me.uiPanelOpportunities.Size = New System.Drawing.Size(1200, 125)
        Me.uiPanelOpportunities.TabIndex = 16
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 408)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.PanelLeft, Me.PanelMiddle, Me.PanelRight})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1200, 20)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Visible = False
        '
        'PanelLeft
        '
        Me.PanelLeft.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Text = "PanelLeft"
        Me.PanelLeft.Width = 394
        '
        'PanelMiddle
        '
        Me.PanelMiddle.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.PanelMiddle.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.PanelMiddle.Name = "PanelMiddle"
        Me.PanelMiddle.Text = "PanelMiddle"
        Me.PanelMiddle.Width = 394
        '
        'PanelRight
        '
        Me.PanelRight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.PanelRight.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Text = "PanelRight"
        Me.PanelRight.Width = 394
        '
        'ImageListCheckStates
        '
        Me.ImageListCheckStates.ImageStream = CType(resources.GetObject("ImageListCheckStates.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListCheckStates.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListCheckStates.Images.SetKeyName(0, "Blank.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(1, "CheckBox_OFF.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(2, "CheckBox_ON.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(3, "CheckBox_TRI.bmp")
        '
        'oDSProducts
        '
        Me.oDSProducts.DataSetName = "oDSProducts"
        Me.oDSProducts.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSProducts.Tables.AddRange(New System.Data.DataTable() {Me.DataTable2})
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn224})
        Me.DataTable2.TableName = "Products"
        '
        'DataColumn224
        '
        Me.DataColumn224.ColumnName = "ID"
        Me.DataColumn224.DataType = GetType(Object)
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
        Me.DataColumn1.Caption = "TBL_ACTIVITY.AccessorActivityId"
        Me.DataColumn1.ColumnName = "TBL_ACTIVITY.AccessorActivityId"
        Me.DataColumn1.DataType = GetType(System.Guid)
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "TBL_ACTIVITY.AccessorId"
        Me.DataColumn2.ColumnName = "TBL_ACTIVITY.AccessorId"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "TBL_ACTIVITY.AccessorName"
        Me.DataColumn3.ColumnName = "TBL_ACTIVITY.AccessorName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "TBL_ACTIVITY.ActivityContacts"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "TBL_ACTIVITY.ActivityId"
        Me.DataColumn5.DataType = GetType(System.Guid)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "TBL_ACTIVITY.ActivitySeriesAppliedId"
        Me.DataColumn6.DataType = GetType(System.Guid)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "TBL_ACTIVITY.AlarmClearedDates"
        Me.DataColumn7.DataType = GetType(System.DateTime)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "TBL_ACTIVITY.AlarmDue"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "TBL_ACTIVITY.AssociatedWith"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "TBL_ACTIVITY.Attachment"
        Me.DataColumn10.DataType = GetType(Boolean)
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "TBL_ACTIVITY.BannerColor"
        Me.DataColumn11.DataType = GetType(Integer)
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "TBL_ACTIVITY.CalendarAccessLevel"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "TBL_ACTIVITY.ClearedDates"
        Me.DataColumn13.DataType = GetType(System.DateTime)
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "TBL_ACTIVITY.ContactCount"
        Me.DataColumn14.DataType = GetType(Integer)
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "TBL_ACTIVITY.CoreFieldsChanged"
        Me.DataColumn15.DataType = GetType(Boolean)
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "TBL_ACTIVITY.CreateDate"
        Me.DataColumn16.DataType = GetType(System.DateTime)
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "TBL_ACTIVITY.CurrentStateCompanies"
        '
        'DataColumn18
        '
        Me.DataColumn18.ColumnName = "TBL_ACTIVITY.CurrentStateGroups"
        '
        'DataColumn19
        '
        Me.DataColumn19.ColumnName = "TBL_ACTIVITY.DataExchangeCreateDate"
        Me.DataColumn19.DataType = GetType(System.DateTime)
        '
        'DataColumn20
        '
        Me.DataColumn20.ColumnName = "TBL_ACTIVITY.DataExchangeEditDate"
        Me.DataColumn20.DataType = GetType(System.DateTime)
        '
        'DataColumn21
        '
        Me.DataColumn21.ColumnName = "TBL_ACTIVITY.DeletedDates"
        Me.DataColumn21.DataType = GetType(System.DateTime)
        '
        'DataColumn22
        '
        Me.DataColumn22.ColumnName = "TBL_ACTIVITY.Details"
        '
        'DataColumn23
        '
        Me.DataColumn23.ColumnName = "TBL_ACTIVITY.Duration"
        '
        'DataColumn24
        '
        Me.DataColumn24.ColumnName = "TBL_ACTIVITY.DurationDaysUp"
        '
        'DataColumn25
        '
        Me.DataColumn25.ColumnName = "TBL_ACTIVITY.DurationValue"
        Me.DataColumn25.DataType = GetType(Long)
        '
        'DataColumn26
        '
        Me.DataColumn26.ColumnName = "TBL_ACTIVITY.EditDate"
        Me.DataColumn26.DataType = GetType(System.DateTime)
        '
        'DataColumn27
        '
        Me.DataColumn27.ColumnName = "TBL_ACTIVITY.EmailBody"
        '
        'DataColumn28
        '
        Me.DataColumn28.ColumnName = "TBL_ACTIVITY.EmailSubject"
        '
        'DataColumn29
        '
        Me.DataColumn29.ColumnName = "TBL_ACTIVITY.EndTime"
        Me.DataColumn29.DataType = GetType(System.DateTime)
        '
        'DataColumn30
        '
        Me.DataColumn30.ColumnName = "TBL_ACTIVITY.EventName"
        '
        'DataColumn31
        '
        Me.DataColumn31.ColumnName = "TBL_ACTIVITY.ExistsInDB"
        Me.DataColumn31.DataType = GetType(Boolean)
        '
        'DataColumn32
        '
        Me.DataColumn32.ColumnName = "TBL_ACTIVITY.ExternalId"
        '
        'DataColumn33
        '
        Me.DataColumn33.ColumnName = "TBL_ACTIVITY.GCMembershipChanged"
        Me.DataColumn33.DataType = GetType(Boolean)
        '
        'DataColumn34
        '
        Me.DataColumn34.ColumnName = "TBL_ACTIVITY.HasAttachment"
        Me.DataColumn34.DataType = GetType(Boolean)
        '
        'DataColumn35
        '
        Me.DataColumn35.ColumnName = "TBL_ACTIVITY.HiddenContactCount"
        Me.DataColumn35.DataType = GetType(Integer)
        '
        'DataColumn36
        '
        Me.DataColumn36.ColumnName = "TBL_ACTIVITY.InsertSeparateActivityPerContact"
        Me.DataColumn36.DataType = GetType(Boolean)
        '
        'DataColumn37
        '
        Me.DataColumn37.ColumnName = "TBL_ACTIVITY.InvitationFieldsChanged"
        Me.DataColumn37.DataType = GetType(Boolean)
        '
        'DataColumn38
        '
        Me.DataColumn38.ColumnName = "TBL_ACTIVITY.InvitationStatus"
        '
        'DataColumn39
        '
        Me.DataColumn39.ColumnName = "TBL_ACTIVITY.IsAlarmCleared"
        Me.DataColumn39.DataType = GetType(Boolean)
        '
        'DataColumn40
        '
        Me.DataColumn40.ColumnName = "TBL_ACTIVITY.IsAlarmed"
        Me.DataColumn40.DataType = GetType(Boolean)
        '
        'DataColumn41
        '
        Me.DataColumn41.ColumnName = "TBL_ACTIVITY.IsCleared"
        Me.DataColumn41.DataType = GetType(Boolean)
        '
        'DataColumn42
        '
        Me.DataColumn42.ColumnName = "TBL_ACTIVITY.IsClearedWithHistory"
        Me.DataColumn42.DataType = GetType(Boolean)
        '
        'DataColumn43
        '
        Me.DataColumn43.ColumnName = "TBL_ACTIVITY.IsDeleted"
        Me.DataColumn43.DataType = GetType(Boolean)
        '
        'DataColumn44
        '
        Me.DataColumn44.ColumnName = "TBL_ACTIVITY.IsDirty"
        Me.DataColumn44.DataType = GetType(Boolean)
        '
        'DataColumn45
        '
        Me.DataColumn45.ColumnName = "TBL_ACTIVITY.IsEvent"
        Me.DataColumn45.DataType = GetType(Boolean)
        '
        'DataColumn46
        '
        Me.DataColumn46.ColumnName = "TBL_ACTIVITY.IsFirstOccurrence"
        Me.DataColumn46.DataType = GetType(Boolean)
        '
        'DataColumn47
        '
        Me.DataColumn47.ColumnName = "TBL_ACTIVITY.IsInvitationAcknowledged"
        Me.DataColumn47.DataType = GetType(Boolean)
        '
        'DataColumn48
        '
        Me.DataColumn48.ColumnName = "TBL_ACTIVITY.IsLoggedUserAParticipant"
        Me.DataColumn48.DataType = GetType(Boolean)
        '
        'DataColumn49
        '
        Me.DataColumn49.ColumnName = "TBL_ACTIVITY.IsLoggedUserOnlyParticipant"
        Me.DataColumn49.DataType = GetType(Boolean)
        '
        'DataColumn50
        '
        Me.DataColumn50.ColumnName = "TBL_ACTIVITY.IsLoggedUserOrganizer"
        Me.DataColumn50.DataType = GetType(Boolean)
        '
        'DataColumn51
        '
        Me.DataColumn51.ColumnName = "TBL_ACTIVITY.IsLoggedUsersInstance"
        Me.DataColumn51.DataType = GetType(Boolean)
        '
        'DataColumn52
        '
        Me.DataColumn52.ColumnName = "TBL_ACTIVITY.IsOrganizersInstance"
        Me.DataColumn52.DataType = GetType(Boolean)
        '
        'DataColumn53
        '
        Me.DataColumn53.ColumnName = "TBL_ACTIVITY.IsPrivate"
        Me.DataColumn53.DataType = GetType(Boolean)
        '
        'DataColumn54
        '
        Me.DataColumn54.ColumnName = "TBL_ACTIVITY.IsRecurEndless"
        Me.DataColumn54.DataType = GetType(Boolean)
        '
        'DataColumn55
        '
        Me.DataColumn55.ColumnName = "TBL_ACTIVITY.IsRecurringEvent"
        Me.DataColumn55.DataType = GetType(Boolean)
        '
        'DataColumn56
        '
        Me.DataColumn56.ColumnName = "TBL_ACTIVITY.IsTimeless"
        Me.DataColumn56.DataType = GetType(Boolean)
        '
        'DataColumn57
        '
        Me.DataColumn57.ColumnName = "TBL_ACTIVITY.LeadMinutes"
        Me.DataColumn57.DataType = GetType(Integer)
        '
        'DataColumn58
        '
        Me.DataColumn58.ColumnName = "TBL_ACTIVITY.ListDisplayOccurEndTime"
        '
        'DataColumn59
        '
        Me.DataColumn59.ColumnName = "TBL_ACTIVITY.ListDisplayOccurTime"
        '
        'DataColumn60
        '
        Me.DataColumn60.ColumnName = "TBL_ACTIVITY.Location"
        '
        'DataColumn61
        '
        Me.DataColumn61.ColumnName = "TBL_ACTIVITY.MasterActivityId"
        Me.DataColumn61.DataType = GetType(System.Guid)
        '
        'DataColumn62
        '
        Me.DataColumn62.ColumnName = "TBL_ACTIVITY.NewlyAddedUsers"
        '
        'DataColumn63
        '
        Me.DataColumn63.ColumnName = "TBL_ACTIVITY.NonCoreDirtyFieldCount"
        Me.DataColumn63.DataType = GetType(Integer)
        '
        'DataColumn64
        '
        Me.DataColumn64.ColumnName = "TBL_ACTIVITY.OccurEndTime"
        Me.DataColumn64.DataType = GetType(System.DateTime)
        '
        'DataColumn65
        '
        Me.DataColumn65.ColumnName = "TBL_ACTIVITY.OccurTime"
        Me.DataColumn65.DataType = GetType(System.DateTime)
        '
        'DataColumn66
        '
        Me.DataColumn66.ColumnName = "TBL_ACTIVITY.Organizer"
        '
        'DataColumn67
        '
        Me.DataColumn67.ColumnName = "TBL_ACTIVITY.OrganizeUserId"
        Me.DataColumn67.DataType = GetType(System.Guid)
        '
        'DataColumn68
        '
        Me.DataColumn68.ColumnName = "TBL_ACTIVITY.OriginalTime"
        Me.DataColumn68.DataType = GetType(System.DateTime)
        '
        'DataColumn69
        '
        Me.DataColumn69.ColumnName = "TBL_ACTIVITY.PreEditAlarmCleared"
        Me.DataColumn69.DataType = GetType(Boolean)
        '
        'DataColumn70
        '
        Me.DataColumn70.ColumnName = "TBL_ACTIVITY.PreEditOccurEndTime"
        Me.DataColumn70.DataType = GetType(System.DateTime)
        '
        'DataColumn71
        '
        Me.DataColumn71.ColumnName = "TBL_ACTIVITY.PreEditOccurTime"
        Me.DataColumn71.DataType = GetType(System.DateTime)
        '
        'DataColumn72
        '
        Me.DataColumn72.ColumnName = "TBL_ACTIVITY.PreEditRecurSpec"
        '
        'DataColumn73
        '
        Me.DataColumn73.Caption = "PreEditScheduledWithContactId"
        Me.DataColumn73.ColumnName = "TBL_ACTIVITY.PreEditScheduledWithContactId"
        Me.DataColumn73.DataType = GetType(System.Guid)
        '
        'DataColumn74
        '
        Me.DataColumn74.ColumnName = "TBL_ACTIVITY.PreEditStartTime"
        Me.DataColumn74.DataType = GetType(System.DateTime)
        '
        'DataColumn75
        '
        Me.DataColumn75.ColumnName = "TBL_ACTIVITY.Priority"
        '
        'DataColumn76
        '
        Me.DataColumn76.ColumnName = "TBL_ACTIVITY.PriorityId"
        Me.DataColumn76.DataType = GetType(Integer)
        '
        'DataColumn77
        '
        Me.DataColumn77.ColumnName = "TBL_ACTIVITY.PriorityName"
        '
        'DataColumn78
        '
        Me.DataColumn78.ColumnName = "TBL_ACTIVITY.PrioritySortId"
        Me.DataColumn78.DataType = GetType(Integer)
        '
        'DataColumn79
        '
        Me.DataColumn79.ColumnName = "TBL_ACTIVITY.RecurChangeOption"
        '
        'DataColumn80
        '
        Me.DataColumn80.ColumnName = "TBL_ACTIVITY.RecurCount"
        Me.DataColumn80.DataType = GetType(Integer)
        '
        'DataColumn81
        '
        Me.DataColumn81.ColumnName = "TBL_ACTIVITY.RecurDay"
        Me.DataColumn81.DataType = GetType(Integer)
        '
        'DataColumn82
        '
        Me.DataColumn82.ColumnName = "TBL_ACTIVITY.RecurDayType"
        '
        'DataColumn83
        '
        Me.DataColumn83.ColumnName = "TBL_ACTIVITY.RecurEndDate"
        Me.DataColumn83.DataType = GetType(System.DateTime)
        '
        'DataColumn84
        '
        Me.DataColumn84.ColumnName = "TBL_ACTIVITY.RecurFreq"
        Me.DataColumn84.DataType = GetType(Integer)
        '
        'DataColumn85
        '
        Me.DataColumn85.ColumnName = "TBL_ACTIVITY.RecurModifier"
        '
        'DataColumn86
        '
        Me.DataColumn86.ColumnName = "TBL_ACTIVITY.RecurMonth"
        Me.DataColumn86.DataType = GetType(Integer)
        '
        'DataColumn87
        '
        Me.DataColumn87.ColumnName = "TBL_ACTIVITY.RecurPeriod"
        '
        'DataColumn88
        '
        Me.DataColumn88.ColumnName = "TBL_ACTIVITY.RecurSourceActivityId"
        Me.DataColumn88.DataType = GetType(System.Guid)
        '
        'DataColumn89
        '
        Me.DataColumn89.ColumnName = "TBL_ACTIVITY.RecurSpec"
        '
        'DataColumn90
        '
        Me.DataColumn90.ColumnName = "TBL_ACTIVITY.Regarding"
        '
        'DataColumn91
        '
        Me.DataColumn91.ColumnName = "TBL_ACTIVITY.Resources"
        '
        'DataColumn92
        '
        Me.DataColumn92.ColumnName = "TBL_ACTIVITY.ScheduledBy"
        '
        'DataColumn93
        '
        Me.DataColumn93.ColumnName = "TBL_ACTIVITY.ScheduledFor"
        '
        'DataColumn94
        '
        Me.DataColumn94.ColumnName = "TBL_ACTIVITY.ScheduledWith"
        '
        'DataColumn95
        '
        Me.DataColumn95.ColumnName = "TBL_ACTIVITY.ScheduledWithCompany"
        '
        'DataColumn96
        '
        Me.DataColumn96.ColumnName = "TBL_ACTIVITY.ScheduledWithEmail"
        '
        'DataColumn97
        '
        Me.DataColumn97.ColumnName = "TBL_ACTIVITY.ScheduledWithPhone"
        '
        'DataColumn98
        '
        Me.DataColumn98.ColumnName = "TBL_ACTIVITY.ScheduledWithPhoneExt"
        '
        'DataColumn99
        '
        Me.DataColumn99.ColumnName = "TBL_ACTIVITY.ScheduleFieldsChanged"
        Me.DataColumn99.DataType = GetType(Boolean)
        '
        'DataColumn100
        '
        Me.DataColumn100.ColumnName = "TBL_ACTIVITY.SendAsEmail"
        Me.DataColumn100.DataType = GetType(Boolean)
        '
        'DataColumn101
        '
        Me.DataColumn101.ColumnName = "TBL_ACTIVITY.SourceId"
        '
        'DataColumn102
        '
        Me.DataColumn102.ColumnName = "TBL_ACTIVITY.StartTime"
        Me.DataColumn102.DataType = GetType(System.DateTime)
        '
        'DataColumn103
        '
        Me.DataColumn103.ColumnName = "TBL_ACTIVITY.StatusExceptions"
        '
        'DataColumn104
        '
        Me.DataColumn104.ColumnName = "TBL_ACTIVITY.TimeAndDurationString"
        '
        'DataColumn105
        '
        Me.DataColumn105.ColumnName = "TBL_ACTIVITY.TimeString"
        '
        'DataColumn106
        '
        Me.DataColumn106.ColumnName = "TBL_ACTIVITY.Type"
        '
        'DataColumn107
        '
        Me.DataColumn107.ColumnName = "TBL_ACTIVITY.TypeId"
        Me.DataColumn107.DataType = GetType(Integer)
        '
        'DataColumn108
        '
        Me.DataColumn108.ColumnName = "TBL_ACTIVITY.TypeImage"
        Me.DataColumn108.DataType = GetType(Object)
        '
        'DataColumn109
        '
        Me.DataColumn109.ColumnName = "TBL_ACTIVITY.TypeName"
        '
        'DataColumn110
        '
        Me.DataColumn110.ColumnName = "TBL_ACTIVITY.UniversalOccurenceDateChanged"
        Me.DataColumn110.DataType = GetType(Boolean)
        '
        'DataColumn111
        '
        Me.DataColumn111.ColumnName = "TBL_ACTIVITY.UniversalOccurrenceDate"
        Me.DataColumn111.DataType = GetType(System.DateTime)
        '
        'DataColumn112
        '
        Me.DataColumn112.ColumnName = "TBL_ACTIVITY.UpdateLinkedActivities"
        Me.DataColumn112.DataType = GetType(Boolean)
        '
        'DataColumn113
        '
        Me.DataColumn113.ColumnName = "TBL_ACTIVITY.UseAllDayBanner"
        Me.DataColumn113.DataType = GetType(Boolean)
        '
        'DataColumn115
        '
        Me.DataColumn115.ColumnName = "TBL_ACTIVITY.StartTimeWeek"
        Me.DataColumn115.DataType = GetType(Integer)
        '
        'DataColumn116
        '
        Me.DataColumn116.ColumnName = "TBL_ACTIVITY.StartTimeMonth"
        Me.DataColumn116.DataType = GetType(Integer)
        '
        'DataColumn231
        '
        Me.DataColumn231.ColumnName = "TBL_ACTIVITY.ActivityIDString"
        '
        'DataColumn233
        '
        Me.DataColumn233.ColumnName = "TBL_ACTIVITY.Custom1"
        '
        'DataColumn234
        '
        Me.DataColumn234.ColumnName = "TBL_ACTIVITY.Custom2"
        '
        'ParentID
        '
        Me.ParentID.ColumnName = "TBL_ACTIVITY.ParentID"
        Me.ParentID.DataType = GetType(System.Guid)
        '
        'ACTActivity
        '
        Me.ACTActivity.ColumnName = "ACTActivity"
        Me.ACTActivity.DataType = GetType(Object)
        '
        'DataColumn238
        '
        Me.DataColumn238.ColumnName = "TBL_ACTIVITY.AnnualDate"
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
        'DataColumn164
        '
        Me.DataColumn164.ColumnName = "ID"
        Me.DataColumn164.DataType = GetType(Object)
        '
        'oDSOpportunities
        '
        Me.oDSOpportunities.DataSetName = "oDSOpportunities"
        Me.oDSOpportunities.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSOpportunities.Tables.AddRange(New System.Data.DataTable() {Me.Opportunities, Me.Products})
        '
        'Opportunities
        '
        Me.Opportunities.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn})
        Me.Opportunities.TableName = "Opportunities"
        '
        'DataColumn
        '
        Me.DataColumn.Caption = "OpportunityID"
        Me.DataColumn.ColumnName = "OPPORTUNITY OpportunityID"
        Me.DataColumn.DataType = GetType(System.Guid)
        '
        'Products
        '
        Me.Products.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn159, Me.DataColumn160, Me.DataColumn161, Me.DataColumn162, Me.DataColumn163, Me.DataColumn165, Me.DataColumn166, Me.DataColumn167, Me.DataColumn168, Me.DataColumn169, Me.DataColumn170, Me.DataColumn171, Me.DataColumn172, Me.DataColumn173, Me.DataColumn174, Me.DataColumn175, Me.DataColumn176, Me.DataColumn183, Me.DataColumn114})
        Me.Products.TableName = "Products"
        '
        'DataColumn159
        '
        Me.DataColumn159.ColumnName = "Cost"
        Me.DataColumn159.DataType = GetType(Decimal)
        '
        'DataColumn160
        '
        Me.DataColumn160.ColumnName = "CreateDate"
        Me.DataColumn160.DataType = GetType(System.DateTime)
        '
        'DataColumn161
        '
        Me.DataColumn161.ColumnName = "Discount"
        Me.DataColumn161.DataType = GetType(Decimal)
        '
        'DataColumn162
        '
        Me.DataColumn162.ColumnName = "DiscountPrice"
        Me.DataColumn162.DataType = GetType(Decimal)
        '
        'DataColumn163
        '
        Me.DataColumn163.ColumnName = "EditDate"
        Me.DataColumn163.DataType = GetType(System.DateTime)
        '
        'DataColumn165
        '
        Me.DataColumn165.ColumnName = "ItemNumber"
        '
        'DataColumn166
        '
        Me.DataColumn166.ColumnName = "MAX_MONEY"
        Me.DataColumn166.DataType = GetType(Decimal)
        '
        'DataColumn167
        '
        Me.DataColumn167.ColumnName = "MAX_PRODUCT_NAME_ITEMNUMBER_LENGTH"
        Me.DataColumn167.DataType = GetType(Integer)
        '
        'DataColumn168
        '
        Me.DataColumn168.ColumnName = "MIN_MONEY"
        Me.DataColumn168.DataType = GetType(Decimal)
        '
        'DataColumn169
        '
        Me.DataColumn169.ColumnName = "Name"
        '
        'DataColumn170
        '
        Me.DataColumn170.ColumnName = "OpportunityID"
        Me.DataColumn170.DataType = GetType(System.Guid)
        '
        'DataColumn171
        '
        Me.DataColumn171.ColumnName = "Price"
        Me.DataColumn171.DataType = GetType(Decimal)
        '
        'DataColumn172
        '
        Me.DataColumn172.ColumnName = "ProductID"
        Me.DataColumn172.DataType = GetType(System.Guid)
        '
        'DataColumn173
        '
        Me.DataColumn173.ColumnName = "Quantity"
        Me.DataColumn173.DataType = GetType(Decimal)
        '
        'DataColumn174
        '
        Me.DataColumn174.ColumnName = "SubTotal"
        Me.DataColumn174.DataType = GetType(Decimal)
        '
        'DataColumn175
        '
        Me.DataColumn175.ColumnName = "ParentID"
        Me.DataColumn175.DataType = GetType(System.Guid)
        '
        'DataColumn176
        '
        Me.DataColumn176.ColumnName = "Position"
        Me.DataColumn176.DataType = GetType(Integer)
        '
        'DataColumn183
        '
        Me.DataColumn183.ColumnName = "ID"
        Me.DataColumn183.DataType = GetType(System.Guid)
        '
        'DataColumn114
        '
        Me.DataColumn114.ColumnName = "AdjustedPrice"
        Me.DataColumn114.DataType = GetType(Decimal)
        '
        'UsrViewOpportunityList
        '
        Me.Controls.Add(Me.uiPanelOpportunities)
        Me.Controls.Add(Me.uiPanelFilter)
        Me.Controls.Add(Me.UiPanelGroup2)
        Me.Controls.Add(Me.PanelTagMode)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Name = "UsrViewOpportunityList"
        Me.Size = New System.Drawing.Size(1200, 428)
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiOpportunityListToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelUsersTeams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuProductList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.GridEXColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXAvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup2.ResumeLayout(False)
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDates.ResumeLayout(False)
        Me.uiPanelDatesContainer.ResumeLayout(False)
        CType(Me.uiPanelStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelStatus.ResumeLayout(False)
        Me.uiPanelStatusContainer.ResumeLayout(False)
        CType(Me.uiPanelProductList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelProductList.ResumeLayout(False)
        Me.uiPanelProductListContainer.ResumeLayout(False)
        CType(Me.GridEXProductList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelProcess.ResumeLayout(False)
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelUsers.ResumeLayout(False)
        Me.uiPanelUsersContainer.ResumeLayout(False)
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        Me.uiPanelColorRulesContainer.ResumeLayout(False)
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilter.ResumeLayout(False)
        Me.uiPanelFilterContainer.ResumeLayout(False)
        Me.PanelTagMode.ResumeLayout(False)
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSProducts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSTasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Contacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSOpportunities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opportunities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Products, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
