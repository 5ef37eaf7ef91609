Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListCheckStates = New System.Windows.Forms.ImageList(Me.components)
        Me.imgMenu_v16 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.oDSEntityItems = New System.Data.DataSet()
        Me.EntityItems = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.ChildItems = New System.Data.DataTable()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.uiPanelTagMode = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.uiBtnTagLookupAll = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.imgMenu_v17 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.pnlCloseTag = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.btnCloseTag = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnOmitSelected = New System.Windows.Forms.Button()
        Me.uibtnUntagAll = New System.Windows.Forms.Button()
        Me.uibtnLookupSelected = New System.Windows.Forms.Button()
        Me.lblSelectedText = New System.Windows.Forms.Label()
        Me.uiButtonTagAll = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.UIPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.ImgPanels_v17 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiPanelGroupBottom = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelDates = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelDateRangeContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.GridEX_DateRange = New System.Windows.Forms.ListBox()
        Me.cboFilterDateRange = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.uiPanelUsers = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelUsersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX()
        Me.cboFilterRecordManager = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.uiPanelCustom1 = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCustom1Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.GridEX_Custom1 = New Janus.Windows.GridEX.GridEX()
        Me.cboFilterPickLists1 = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.uiPanelCustom2 = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCustom2Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.GridEX_Custom2 = New Janus.Windows.GridEX.GridEX()
        Me.cboFilterPickLists2 = New System.Windows.Forms.ComboBox()
        Me.uiPanelQuery = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelQueryContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlQuery = New System.Windows.Forms.Panel()
        Me.GridEX_Queries = New Janus.Windows.GridEX.GridEX()
        Me.btnManageLookups = New System.Windows.Forms.Button()
        Me.uiPanelColorRules = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPnlColorRulesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlColorRulesFIll = New System.Windows.Forms.Panel()
        Me.GridEX_ColorRules = New Janus.Windows.GridEX.GridEX()
        Me.pnlColorRulesTop = New System.Windows.Forms.Panel()
        Me.uiBtnFontShorter = New System.Windows.Forms.Button()
        Me.uiBtnFontTaller = New System.Windows.Forms.Button()
        Me.uiBtnFont = New System.Windows.Forms.Button()
        Me.uiBtnFontSmaller = New System.Windows.Forms.Button()
        Me.uiBtnFontLarger = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UiPanelGroupTop = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelPivot = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelPivotContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelChart = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelChartContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.UiPanelPreview = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelPreviewContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlPreviewTop = New System.Windows.Forms.Panel()
        Me.cboFieldPreviewPanel = New Janus.Windows.EditControls.UIComboBox()
        Me.uiBtnClosePreviewPanel = New DevExpress.XtraEditors.DropDownButton()
        Me.ImgPanels_v16 = New System.Windows.Forms.ImageList(Me.components)
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.uiPanelSubEntityList = New System.Windows.Forms.Panel()
        Me.PopupContainerLookups = New DevExpress.XtraEditors.PopupContainerControl()
        Me.lstLookups = New DevExpress.XtraEditors.ListBoxControl()
        Me.PopupContainerDateRange = New DevExpress.XtraEditors.PopupContainerControl()
        Me.lstDateRanges = New DevExpress.XtraEditors.ListBoxControl()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.uiBtnCustomDateRange = New System.Windows.Forms.Button()
        Me.PopupContainerLayouts = New DevExpress.XtraEditors.PopupContainerControl()
        Me.lstLayouts = New DevExpress.XtraEditors.ListBoxControl()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.uiBtnCustomizeColumns = New System.Windows.Forms.Button()
        Me.PopupContainerShowFor = New DevExpress.XtraEditors.PopupContainerControl()
        Me.lstShowFor = New DevExpress.XtraEditors.ListBoxControl()
        Me.pbPullRight = New System.Windows.Forms.PictureBox()
        Me.pbPullDown = New System.Windows.Forms.PictureBox()
        Me.SplitContainerGrid = New System.Windows.Forms.SplitContainer()
        Me.pbPullLeft = New System.Windows.Forms.PictureBox()
        Me.pbPullUp = New System.Windows.Forms.PictureBox()
        Me.uiPanelFilter = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.FilterEditorJanus = New Janus.Windows.FilterEditor.FilterEditor()
        Me.pnlFilterLabel = New System.Windows.Forms.Panel()
        Me.pnlFilterButtons = New System.Windows.Forms.Panel()
        Me.btnFilterClear = New System.Windows.Forms.Button()
        Me.btnFilterApply = New System.Windows.Forms.Button()
        Me.btnFilterSave = New System.Windows.Forms.Button()
        Me.btmFilterOpen = New System.Windows.Forms.Button()
        Me.lblFilterCount = New System.Windows.Forms.Label()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.pnlCloseFilter = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.btnCloseFilter = New DevExpress.XtraEditors.DropDownButton()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlSliderStyle = New System.Windows.Forms.Panel()
        Me.UiBtnStylePivot = New System.Windows.Forms.Button()
        Me.UiBtnStyleChart = New System.Windows.Forms.Button()
        Me.UiBtnStyleList = New System.Windows.Forms.Button()
        Me.UiBtnCleared = New System.Windows.Forms.Button()
        Me.UiBtnPrivate = New System.Windows.Forms.Button()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiToolbarV8 = New DevExpress.XtraBars.Bar()
        Me.bbDetails = New DevExpress.XtraBars.BarButtonItem()
        Me.bbList = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNavFirst = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNavBack = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNavPosition = New DevExpress.XtraBars.BarStaticItem()
        Me.bbNavNext = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNavLast = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDateRange = New DevExpress.XtraBars.BarEditItem()
        Me.riccPopupDateRange = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.bbShowFor = New DevExpress.XtraBars.BarEditItem()
        Me.riccPopupShowFor = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.bbLayouts = New DevExpress.XtraBars.BarEditItem()
        Me.riccPopupLayouts = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.bbUsers = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLookups = New DevExpress.XtraBars.BarEditItem()
        Me.riccPopupLookups = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.bbAttach = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOpenParent = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRunMath = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDocuments = New DevExpress.XtraBars.BarButtonItem()
        Me.bbExportExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReportsSubItems = New DevExpress.XtraBars.BarSubItem()
        Me.bbReportsCreate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReportsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNotificationSubItems = New DevExpress.XtraBars.BarSubItem()
        Me.bbNotificationCreate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNotificationEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAlertSubItems = New DevExpress.XtraBars.BarSubItem()
        Me.bbAlertCreate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAlertEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbExpand = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCollaspe = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGrouping = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLookupNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFilterRow = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOppPostToQuickBooks = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLookupAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOppConvertToProject = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFields = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsColor = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsRight = New DevExpress.XtraBars.BarSubItem()
        Me.bbHeaderFilterRow = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderAZPanel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderFind = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderGroupby = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsStickyFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderTagMode = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderEditMode = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAllowResize = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderPivot = New DevExpress.XtraBars.BarButtonItem()
        Me.bbHeaderChart = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsShowPrivate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsShowCompleted = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowDetailsPanel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowPanelFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowPreviewPanel = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRefreshPanels = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDuplicate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDuplicateWithOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToContactSingle = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToContacts = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToCompanies = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToGroups = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToOpportunities = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCustomizeColumns = New DevExpress.XtraBars.BarButtonItem()
        Me.bbExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachToParent = New DevExpress.XtraBars.BarButtonItem()
        Me.bbResetPanels = New DevExpress.XtraBars.BarButtonItem()
        Me.bbViewToolbar = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachContactToGroup = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachContactToCompany = New DevExpress.XtraBars.BarButtonItem()
        Me.bbClear = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReassign = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReschedule = New DevExpress.XtraBars.BarButtonItem()
        Me.bbChangeValues = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScanforDuplicate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbMapIt = New DevExpress.XtraBars.BarButtonItem()
        Me.bbConvert = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFieldCopy = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFieldSwap = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFieldReplace = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColumnEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColumnAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColumnDuplicate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColumnFreeze = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSelectNone = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsColumns = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSchedule = New DevExpress.XtraBars.BarSubItem()
        Me.bbSelectTeam = New DevExpress.XtraBars.BarSubItem()
        Me.bbOmitSelected = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLookupSelected = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLookup = New DevExpress.XtraBars.BarSubItem()
        Me.bbGoToNotAttached = New DevExpress.XtraBars.BarSubItem()
        Me.bbGoToContactNotAttached = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToCompanyNotAttached = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToGroupNotAttached = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGoToOpportunityNotAttached = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCompleted = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSelctTeam = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSort = New DevExpress.XtraBars.BarButtonItem()
        Me.bbBestFit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAllowScrolling = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColumnOptions = New DevExpress.XtraBars.BarSubItem()
        Me.bbData = New DevExpress.XtraBars.BarSubItem()
        Me.bbImportExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGroupByOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.bbMarkSelected = New DevExpress.XtraBars.BarSubItem()
        Me.bbAssignRecordManager = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsEditStyle = New DevExpress.XtraBars.BarButtonItem()
        Me.bbOptionsDataEntry = New DevExpress.XtraBars.BarButtonItem()
        Me.bbGroupby = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPaste = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCut = New DevExpress.XtraBars.BarButtonItem()
        Me.bbCopy = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSelectAllText = New DevExpress.XtraBars.BarButtonItem()
        Me.bbClearText = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachTo = New DevExpress.XtraBars.BarSubItem()
        Me.bbAttachToContact = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachToGroups = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachToCompanies = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachToOpportunities = New DevExpress.XtraBars.BarButtonItem()
        Me.bbunAttachToParent = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachContactToOpportunity = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachCompanyToOpportunity = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowTotals = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEmailSelected = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuPanelDates = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbHeaderChart1 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanels = New DevExpress.XtraBars.BarSubItem()
        Me.bbPanelDateRange = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelUsers = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelPickList1 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelPickList2 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelLookups = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelColorRules = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelHideAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPanelShowAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDesignerColumns = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleCall = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleMeeting = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleToDo = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleOther = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSelectTeamsSub = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleSmartTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.bbScheduleSeries = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuGeneric = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuACTContacts = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuACTGroups = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuACTActivity = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuACTOpportunities = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuColumns = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuPanelUsersTeams = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuPanelCustom1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuPanelCustom2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuACTCompanies = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuPanelGeneric = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuPicklist = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuCutPaste = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        CType(Me.oDSEntityItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EntityItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChildItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelTagMode.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlCloseTag.SuspendLayout()
        CType(Me.UIPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroupBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupBottom.SuspendLayout()
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDates.SuspendLayout()
        Me.uiPanelDateRangeContainer.SuspendLayout()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelUsers.SuspendLayout()
        Me.uiPanelUsersContainer.SuspendLayout()
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelCustom1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCustom1.SuspendLayout()
        Me.uiPanelCustom1Container.SuspendLayout()
        CType(Me.GridEX_Custom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelCustom2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCustom2.SuspendLayout()
        Me.uiPanelCustom2Container.SuspendLayout()
        CType(Me.GridEX_Custom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelQuery.SuspendLayout()
        Me.uiPanelQueryContainer.SuspendLayout()
        Me.pnlQuery.SuspendLayout()
        CType(Me.GridEX_Queries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelColorRules.SuspendLayout()
        Me.uiPnlColorRulesContainer.SuspendLayout()
        Me.pnlColorRulesFIll.SuspendLayout()
        CType(Me.GridEX_ColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColorRulesTop.SuspendLayout()
        CType(Me.UiPanelGroupTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupTop.SuspendLayout()
        CType(Me.uiPanelPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelPivot.SuspendLayout()
        CType(Me.uiPanelChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelChart.SuspendLayout()
        CType(Me.UiPanelPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelPreview.SuspendLayout()
        Me.uiPanelPreviewContainer.SuspendLayout()
        Me.pnlPreviewTop.SuspendLayout()
        Me.uiPanelSubEntityList.SuspendLayout()
        CType(Me.PopupContainerLookups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerLookups.SuspendLayout()
        CType(Me.lstLookups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerDateRange.SuspendLayout()
        CType(Me.lstDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel17.SuspendLayout()
        CType(Me.PopupContainerLayouts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerLayouts.SuspendLayout()
        CType(Me.lstLayouts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        CType(Me.PopupContainerShowFor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerShowFor.SuspendLayout()
        CType(Me.lstShowFor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPullRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPullDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerGrid.Panel1.SuspendLayout()
        Me.SplitContainerGrid.Panel2.SuspendLayout()
        Me.SplitContainerGrid.SuspendLayout()
        CType(Me.pbPullLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPullUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilter.SuspendLayout()
        Me.pnlFilterLabel.SuspendLayout()
        Me.pnlFilterButtons.SuspendLayout()
        Me.pnlCloseFilter.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnlSliderStyle.SuspendLayout()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccPopupDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccPopupShowFor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccPopupLayouts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riccPopupLookups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPanelDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuGeneric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuACTContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuACTGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuACTActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuACTOpportunities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPanelUsersTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPanelCustom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPanelCustom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuACTCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPanelGeneric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPicklist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuCutPaste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.imgGridEx.Images.SetKeyName(7, "CheckBox_ON.bmp")
        Me.imgGridEx.Images.SetKeyName(8, "CheckBox_OFF.bmp")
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
        'imgMenu_v16
        '
        Me.imgMenu_v16.ImageStream = CType(resources.GetObject("imgMenu_v16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu_v16.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu_v16.Images.SetKeyName(0, "tb_Chart.png")
        Me.imgMenu_v16.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgMenu_v16.Images.SetKeyName(2, "tb_Group.png")
        Me.imgMenu_v16.Images.SetKeyName(3, "tb_Columns.png")
        Me.imgMenu_v16.Images.SetKeyName(4, "resultset_first.png")
        Me.imgMenu_v16.Images.SetKeyName(5, "resultset_last.png")
        Me.imgMenu_v16.Images.SetKeyName(6, "resultset_next.png")
        Me.imgMenu_v16.Images.SetKeyName(7, "resultset_previous.png")
        Me.imgMenu_v16.Images.SetKeyName(8, "tb_open.png")
        Me.imgMenu_v16.Images.SetKeyName(9, "tb_Print.png")
        Me.imgMenu_v16.Images.SetKeyName(10, "tb_Save.png")
        Me.imgMenu_v16.Images.SetKeyName(11, "tb_SidePanelLeft.png")
        Me.imgMenu_v16.Images.SetKeyName(12, "tb_SidePanelLeftOpen.png")
        Me.imgMenu_v16.Images.SetKeyName(13, "tb_Style.png")
        Me.imgMenu_v16.Images.SetKeyName(14, "tb_Toolbar.png")
        Me.imgMenu_v16.Images.SetKeyName(15, "tb_ViewDetails.png")
        Me.imgMenu_v16.Images.SetKeyName(16, "tb_ViewList.png")
        Me.imgMenu_v16.Images.SetKeyName(17, "tb_ViewSplit.png")
        Me.imgMenu_v16.Images.SetKeyName(18, "tb_Design.png")
        Me.imgMenu_v16.Images.SetKeyName(19, "tb_Word.png")
        Me.imgMenu_v16.Images.SetKeyName(20, "tb_Export.png")
        Me.imgMenu_v16.Images.SetKeyName(21, "tb_import.png")
        Me.imgMenu_v16.Images.SetKeyName(22, "tb_New.png")
        Me.imgMenu_v16.Images.SetKeyName(23, "tb_TagMode.png")
        Me.imgMenu_v16.Images.SetKeyName(24, "tb_Refresh.png")
        Me.imgMenu_v16.Images.SetKeyName(25, "tb_List.png")
        Me.imgMenu_v16.Images.SetKeyName(26, "tb_Pivot.png")
        Me.imgMenu_v16.Images.SetKeyName(27, "tb_paintbrush.png")
        Me.imgMenu_v16.Images.SetKeyName(28, "tb_DataForm.png")
        Me.imgMenu_v16.Images.SetKeyName(29, "tb_filter.png")
        Me.imgMenu_v16.Images.SetKeyName(30, "tb_help.png")
        Me.imgMenu_v16.Images.SetKeyName(31, "tb_Duplicate.png")
        Me.imgMenu_v16.Images.SetKeyName(32, "tb_Delete.png")
        Me.imgMenu_v16.Images.SetKeyName(33, "tb_Collpase.png")
        Me.imgMenu_v16.Images.SetKeyName(34, "tb_Expand.png")
        Me.imgMenu_v16.Images.SetKeyName(35, "tb_OpenParent.png")
        Me.imgMenu_v16.Images.SetKeyName(36, "tb_Find.png")
        Me.imgMenu_v16.Images.SetKeyName(37, "tb_Headers.png")
        Me.imgMenu_v16.Images.SetKeyName(38, "tb_math.png")
        Me.imgMenu_v16.Images.SetKeyName(39, "tb_sort_ascending.png")
        Me.imgMenu_v16.Images.SetKeyName(40, "tb_sort_descending.png")
        Me.imgMenu_v16.Images.SetKeyName(41, "button_close_blue.png")
        Me.imgMenu_v16.Images.SetKeyName(42, "button_close_gray.png")
        Me.imgMenu_v16.Images.SetKeyName(43, "tb_freeze.png")
        Me.imgMenu_v16.Images.SetKeyName(44, "tb_clear.png")
        Me.imgMenu_v16.Images.SetKeyName(45, "tb_Mapit.png")
        Me.imgMenu_v16.Images.SetKeyName(46, "tb_nav_Company.png")
        Me.imgMenu_v16.Images.SetKeyName(47, "tb_nav_Contact.png")
        Me.imgMenu_v16.Images.SetKeyName(48, "tb_nav_Group.png")
        Me.imgMenu_v16.Images.SetKeyName(49, "tb_nav_Opportunity.png")
        Me.imgMenu_v16.Images.SetKeyName(50, "tb_Group_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(51, "tb_Find_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(52, "tb_TagMode_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(53, "tb_Query16_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(54, "tb_Chart_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(55, "tb_Pivot_OFF.png")
        Me.imgMenu_v16.Images.SetKeyName(56, "tb_Attach.png")
        Me.imgMenu_v16.Images.SetKeyName(57, "tb_RunMath.png")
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
        Me.imgMenu.Images.SetKeyName(57, "check1.png")
        '
        'oDSEntityItems
        '
        Me.oDSEntityItems.DataSetName = "oDSEntityItems"
        Me.oDSEntityItems.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSEntityItems.Tables.AddRange(New System.Data.DataTable() {Me.EntityItems, Me.ChildItems})
        '
        'EntityItems
        '
        Me.EntityItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.EntityItems.TableName = "EntityItems"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ID"
        Me.DataColumn1.DataType = GetType(System.Guid)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "RecordManagerID"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ACTSubEntityItem"
        Me.DataColumn3.DataType = GetType(Object)
        '
        'ChildItems
        '
        Me.ChildItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn4})
        Me.ChildItems.TableName = "ChildItems"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ChildID"
        '
        'uiPanelTagMode
        '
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
        Me.uiPanelTagMode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelTagMode.Location = New System.Drawing.Point(0, 46)
        Me.uiPanelTagMode.Name = "uiPanelTagMode"
        Me.uiPanelTagMode.Size = New System.Drawing.Size(1573, 35)
        Me.uiPanelTagMode.TabIndex = 19
        Me.uiPanelTagMode.Visible = False
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel11.Location = New System.Drawing.Point(35, 34)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1501, 1)
        Me.Panel11.TabIndex = 12
        '
        'uiBtnTagLookupAll
        '
        Me.uiBtnTagLookupAll.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnTagLookupAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnTagLookupAll.Location = New System.Drawing.Point(442, 6)
        Me.uiBtnTagLookupAll.Name = "uiBtnTagLookupAll"
        Me.uiBtnTagLookupAll.Size = New System.Drawing.Size(118, 24)
        Me.uiBtnTagLookupAll.TabIndex = 11
        Me.uiBtnTagLookupAll.Text = "Lookup all"
        Me.uiBtnTagLookupAll.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.Controls.Add(Me.Label2)
        Me.Panel9.Controls.Add(Me.Panel7)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(35, 35)
        Me.Panel9.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.ImageKey = "tb_TagMode.png"
        Me.Label2.ImageList = Me.imgMenu_v17
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "         "
        '
        'imgMenu_v17
        '
        Me.imgMenu_v17.ImageStream = CType(resources.GetObject("imgMenu_v17.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu_v17.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu_v17.Images.SetKeyName(0, "exporttoexcel.png")
        Me.imgMenu_v17.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgMenu_v17.Images.SetKeyName(2, "tb_Group.png")
        Me.imgMenu_v17.Images.SetKeyName(3, "tb_Columns.png")
        Me.imgMenu_v17.Images.SetKeyName(4, "resultset_first.png")
        Me.imgMenu_v17.Images.SetKeyName(5, "resultset_last.png")
        Me.imgMenu_v17.Images.SetKeyName(6, "resultset_next.png")
        Me.imgMenu_v17.Images.SetKeyName(7, "resultset_previous.png")
        Me.imgMenu_v17.Images.SetKeyName(8, "tb_open.png")
        Me.imgMenu_v17.Images.SetKeyName(9, "tb_Print.png")
        Me.imgMenu_v17.Images.SetKeyName(10, "tb_Save.png")
        Me.imgMenu_v17.Images.SetKeyName(11, "tb_SidePanelLeft.png")
        Me.imgMenu_v17.Images.SetKeyName(12, "tb_SidePanelLeftOpen.png")
        Me.imgMenu_v17.Images.SetKeyName(13, "tb_Style.png")
        Me.imgMenu_v17.Images.SetKeyName(14, "tb_Toolbar.png")
        Me.imgMenu_v17.Images.SetKeyName(15, "tb_ViewDetails.png")
        Me.imgMenu_v17.Images.SetKeyName(16, "tb_ViewList.png")
        Me.imgMenu_v17.Images.SetKeyName(17, "tb_ViewSplit.png")
        Me.imgMenu_v17.Images.SetKeyName(18, "tb_Design.png")
        Me.imgMenu_v17.Images.SetKeyName(19, "tb_Word.png")
        Me.imgMenu_v17.Images.SetKeyName(20, "tb_Export.png")
        Me.imgMenu_v17.Images.SetKeyName(21, "tb_import.png")
        Me.imgMenu_v17.Images.SetKeyName(22, "tb_New.png")
        Me.imgMenu_v17.Images.SetKeyName(23, "tb_TagMode.png")
        Me.imgMenu_v17.Images.SetKeyName(24, "tb_Refresh.png")
        Me.imgMenu_v17.Images.SetKeyName(25, "tb_List.png")
        Me.imgMenu_v17.Images.SetKeyName(26, "tb_Pivot.png")
        Me.imgMenu_v17.Images.SetKeyName(27, "tb_color_wheel.png")
        Me.imgMenu_v17.Images.SetKeyName(28, "tb_DataForm.png")
        Me.imgMenu_v17.Images.SetKeyName(29, "tb_filter.png")
        Me.imgMenu_v17.Images.SetKeyName(30, "tb_help.png")
        Me.imgMenu_v17.Images.SetKeyName(31, "tb_Duplicate.png")
        Me.imgMenu_v17.Images.SetKeyName(32, "tb_Delete.png")
        Me.imgMenu_v17.Images.SetKeyName(33, "tb_Collpase.png")
        Me.imgMenu_v17.Images.SetKeyName(34, "tb_Expand.png")
        Me.imgMenu_v17.Images.SetKeyName(35, "tb_OpenParent.png")
        Me.imgMenu_v17.Images.SetKeyName(36, "tb_Find.png")
        Me.imgMenu_v17.Images.SetKeyName(37, "tb_Headers.png")
        Me.imgMenu_v17.Images.SetKeyName(38, "tb_math.png")
        Me.imgMenu_v17.Images.SetKeyName(39, "tb_sort_ascending.png")
        Me.imgMenu_v17.Images.SetKeyName(40, "tb_sort_descending.png")
        Me.imgMenu_v17.Images.SetKeyName(41, "button_close_blue.png")
        Me.imgMenu_v17.Images.SetKeyName(42, "button_close_gray.png")
        Me.imgMenu_v17.Images.SetKeyName(43, "tb_freeze.png")
        Me.imgMenu_v17.Images.SetKeyName(44, "tb_clear.png")
        Me.imgMenu_v17.Images.SetKeyName(45, "tb_Mapit.png")
        Me.imgMenu_v17.Images.SetKeyName(46, "tb_nav_Company.png")
        Me.imgMenu_v17.Images.SetKeyName(47, "tb_nav_Contact.png")
        Me.imgMenu_v17.Images.SetKeyName(48, "tb_nav_Group.png")
        Me.imgMenu_v17.Images.SetKeyName(49, "tb_nav_Opportunity.png")
        Me.imgMenu_v17.Images.SetKeyName(50, "tb_Group_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(51, "tb_Find_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(52, "tb_TagMode_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(53, "tb_Query16_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(54, "tb_Chart_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(55, "tb_Pivot_OFF.png")
        Me.imgMenu_v17.Images.SetKeyName(56, "tb_Attach.png")
        Me.imgMenu_v17.Images.SetKeyName(57, "tb_checkMark.png")
        Me.imgMenu_v17.Images.SetKeyName(58, "tb_RunMath.png")
        Me.imgMenu_v17.Images.SetKeyName(59, "tb_ShowPreview.png")
        Me.imgMenu_v17.Images.SetKeyName(60, "tb_ShowFilterPanels.png")
        Me.imgMenu_v17.Images.SetKeyName(61, "tb12_Color.png")
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 34)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(35, 1)
        Me.Panel7.TabIndex = 9
        '
        'pnlCloseTag
        '
        Me.pnlCloseTag.BackColor = System.Drawing.Color.Transparent
        Me.pnlCloseTag.Controls.Add(Me.Panel12)
        Me.pnlCloseTag.Controls.Add(Me.btnCloseTag)
        Me.pnlCloseTag.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCloseTag.Location = New System.Drawing.Point(1536, 0)
        Me.pnlCloseTag.Name = "pnlCloseTag"
        Me.pnlCloseTag.Size = New System.Drawing.Size(37, 35)
        Me.pnlCloseTag.TabIndex = 2
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel12.Location = New System.Drawing.Point(0, 34)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(37, 1)
        Me.Panel12.TabIndex = 10
        '
        'btnCloseTag
        '
        Me.btnCloseTag.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCloseTag.Appearance.Options.UseFont = True
        Me.btnCloseTag.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnCloseTag.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnCloseTag.ImageOptions.ImageIndex = 1
        Me.btnCloseTag.Location = New System.Drawing.Point(7, 5)
        Me.btnCloseTag.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnCloseTag.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCloseTag.Name = "btnCloseTag"
        Me.btnCloseTag.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCloseTag.Size = New System.Drawing.Size(24, 24)
        Me.btnCloseTag.TabIndex = 4
        Me.btnCloseTag.Text = "X"
        '
        'uiBtnOmitSelected
        '
        Me.uiBtnOmitSelected.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOmitSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOmitSelected.Location = New System.Drawing.Point(320, 6)
        Me.uiBtnOmitSelected.Name = "uiBtnOmitSelected"
        Me.uiBtnOmitSelected.Size = New System.Drawing.Size(118, 24)
        Me.uiBtnOmitSelected.TabIndex = 4
        Me.uiBtnOmitSelected.Text = "Omit Selected"
        Me.uiBtnOmitSelected.UseVisualStyleBackColor = False
        '
        'uibtnUntagAll
        '
        Me.uibtnUntagAll.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnUntagAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnUntagAll.Location = New System.Drawing.Point(115, 6)
        Me.uibtnUntagAll.Name = "uibtnUntagAll"
        Me.uibtnUntagAll.Size = New System.Drawing.Size(67, 24)
        Me.uibtnUntagAll.TabIndex = 2
        Me.uibtnUntagAll.Text = "Untag All"
        Me.uibtnUntagAll.UseVisualStyleBackColor = False
        '
        'uibtnLookupSelected
        '
        Me.uibtnLookupSelected.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnLookupSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnLookupSelected.Location = New System.Drawing.Point(199, 6)
        Me.uibtnLookupSelected.Name = "uibtnLookupSelected"
        Me.uibtnLookupSelected.Size = New System.Drawing.Size(118, 24)
        Me.uibtnLookupSelected.TabIndex = 3
        Me.uibtnLookupSelected.Text = "Lookup Selected"
        Me.uibtnLookupSelected.UseVisualStyleBackColor = False
        '
        'lblSelectedText
        '
        Me.lblSelectedText.Location = New System.Drawing.Point(593, 10)
        Me.lblSelectedText.Name = "lblSelectedText"
        Me.lblSelectedText.Size = New System.Drawing.Size(200, 16)
        Me.lblSelectedText.TabIndex = 7
        Me.lblSelectedText.Text = "Label2"
        '
        'uiButtonTagAll
        '
        Me.uiButtonTagAll.BackColor = System.Drawing.SystemColors.Control
        Me.uiButtonTagAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiButtonTagAll.Location = New System.Drawing.Point(42, 6)
        Me.uiButtonTagAll.Name = "uiButtonTagAll"
        Me.uiButtonTagAll.Size = New System.Drawing.Size(67, 24)
        Me.uiButtonTagAll.TabIndex = 1
        Me.uiButtonTagAll.Text = "Tag All"
        Me.uiButtonTagAll.UseVisualStyleBackColor = False
        '
        'UIPanelManager1
        '
        Me.UIPanelManager1.BackColorAutoHideStrip = System.Drawing.Color.White
        Me.UIPanelManager1.BackColorGradientAutoHideStrip = System.Drawing.Color.White
        Me.UIPanelManager1.BackColorGradientResizeBar = System.Drawing.Color.White
        Me.UIPanelManager1.BackColorGradientSplitter = System.Drawing.Color.White
        Me.UIPanelManager1.BackColorResizeBar = System.Drawing.Color.White
        Me.UIPanelManager1.BackColorSplitter = System.Drawing.SystemColors.Control
        Me.UIPanelManager1.ContainerControl = Me
        Me.UIPanelManager1.DefaultPanelSettings.BorderCaption = False
        Me.UIPanelManager1.DefaultPanelSettings.BorderPanelColor = System.Drawing.Color.LightGray
        Me.UIPanelManager1.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.DoNothing
        Me.UIPanelManager1.DefaultPanelSettings.CloseButtonVisible = False
        Me.UIPanelManager1.ImageList = Me.ImgPanels_v17
        Me.UIPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.VistaGlass
        Me.UIPanelManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UIPanelManager1.PanelPadding.Bottom = 0
        Me.UIPanelManager1.PanelPadding.Left = 0
        Me.UIPanelManager1.PanelPadding.Right = 0
        Me.UIPanelManager1.PanelPadding.Top = 0
        Me.UIPanelManager1.TabbedMdiSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.UIPanelManager1.TabStripFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.UIPanelManager1.TabStripFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.UIPanelManager1.UseCompatibleTextRendering = True
        Me.UIPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'UiPanelGroupBottom
        '
        Me.UiPanelGroupBottom.Id = New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e")
        Me.uiPanelDates.Id = New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelDates)
        Me.uiPanelUsers.Id = New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelUsers)
        Me.uiPanelCustom1.Id = New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelCustom1)
        Me.uiPanelCustom2.Id = New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelCustom2)
        Me.uiPanelQuery.Id = New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelQuery)
        Me.uiPanelColorRules.Id = New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelColorRules)
        Me.UIPanelManager1.Panels.Add(Me.UiPanelGroupBottom)
        '
        'UiPanelGroupTop
        '
        Me.UiPanelGroupTop.Id = New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398")
        Me.uiPanelPivot.Id = New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b")
        Me.UiPanelGroupTop.Panels.Add(Me.uiPanelPivot)
        Me.uiPanelChart.Id = New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a")
        Me.UiPanelGroupTop.Panels.Add(Me.uiPanelChart)
        Me.UIPanelManager1.Panels.Add(Me.UiPanelGroupTop)
        Me.UiPanelPreview.Id = New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69")
        Me.UIPanelManager1.Panels.Add(Me.UiPanelPreview)
        Me.UIPanelManager1.BeginPanelInfo()
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Bottom, False, New System.Drawing.Size(1909, 187), True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 281, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 282, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 276, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 280, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 278, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 281, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Top, False, New System.Drawing.Size(1114, 200), True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69"), Janus.Windows.UI.Dock.PanelDockStyle.Right, New System.Drawing.Size(336, 227), True)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("500f5409-9649-48c3-a902-95f13efa84ba"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)

        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
