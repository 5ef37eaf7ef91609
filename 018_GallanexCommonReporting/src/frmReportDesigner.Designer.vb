Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.XrDesignRibbonController1 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonController(Me.components)
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.ApplicationMenu1 = New DevExpress.XtraBars.Ribbon.ApplicationMenu(Me.components)
        Me.CommandBarItem52 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem53 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.StyleControlWhite = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.CommandBarItem1 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem2 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem3 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem4 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem5 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem6 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem7 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem8 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem9 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem10 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem11 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem12 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem13 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem14 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem15 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem16 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem17 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem18 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem19 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem20 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem21 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem22 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem23 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem24 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem25 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem26 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandColorBarItem1 = New DevExpress.XtraReports.UserDesigner.CommandColorBarItem
        Me.CommandColorBarItem2 = New DevExpress.XtraReports.UserDesigner.CommandColorBarItem
        Me.CommandBarItem27 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem28 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem29 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem30 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem35 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem36 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem37 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem38 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem39 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem40 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem41 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem42 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem43 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem44 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem45 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem46 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.RecentlyUsedItemsComboBox1 = New DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem
        Me.DesignRepositoryItemComboBox1 = New DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox
        Me.BarDockPanelsListItem1 = New DevExpress.XtraReports.UserDesigner.BarDockPanelsListItem
        Me.XrDesignDockManager1 = New DevExpress.XtraReports.UserDesigner.XRDesignDockManager(Me.components)
        Me.ReportExplorerDockPanel1 = New DevExpress.XtraReports.UserDesigner.ReportExplorerDockPanel
        Me.ReportExplorerDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.PropertyGridDockPanel1 = New DevExpress.XtraReports.UserDesigner.PropertyGridDockPanel
        Me.PropertyGridDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.ToolBoxDockPanel1 = New DevExpress.XtraReports.UserDesigner.ToolBoxDockPanel
        Me.ToolBoxDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.GroupAndSortDockPanel1 = New DevExpress.XtraReports.UserDesigner.GroupAndSortDockPanel
        Me.GroupAndSortDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.ErrorListDockPanel1 = New DevExpress.XtraReports.UserDesigner.ErrorListDockPanel
        Me.ErrorListDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.FieldListDockPanel1 = New DevExpress.XtraReports.UserDesigner.FieldListDockPanel
        Me.FieldListDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer
        Me.ScriptsCommandBarItem1 = New DevExpress.XtraReports.UserDesigner.ScriptsCommandBarItem
        Me.CommandBarItem47 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem48 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem49 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem50 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem51 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.XrDesignBarButtonGroup1 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup2 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup3 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup4 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup5 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup6 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup7 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup8 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.XrDesignBarButtonGroup9 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
        Me.PrintPreviewBarItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem18 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem19 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem20 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem21 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem22 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem23 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem24 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem26 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem27 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem28 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem29 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem30 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem31 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem32 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem33 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem34 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem35 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem36 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem37 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem38 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem39 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem40 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem41 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem42 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem43 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem44 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem45 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.ProgressBarEditItem1 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.PrintPreviewBarItem48 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
        Me.ZoomTrackBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
        Me.bbSaveDesign = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Designer = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Scripts = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_RunReport = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemSpacer = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemSpacer2 = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveFields = New DevExpress.XtraBars.BarButtonItem
        Me.Mnu_RunQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_PropertiesQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_MapQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_AddTableQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_StatsQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_DataDictionaryQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_SettingsQuery = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemspacer3 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_saveTables = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_TablesUndo = New DevExpress.XtraBars.BarButtonItem
        Me.Mnu_RunTable = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ConvertTablesToQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_AddTableTables = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_MapTables = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_StatsTable = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_DataDictionaryTable = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_SettingsTable = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_CloseTable = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_saveDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_UndoDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.nu_RunDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ColumnsDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_MathDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_CloseDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_CalculatedFields = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_HelpTabelBuilder = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Formatting = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_FormatRules = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveReminders = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLLeft = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLCenter = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLRitgh = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLJustify = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLBold = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLItalic = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLUnderline = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLSpelling = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLInsertField = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLInsertImage = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLAttachFile = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLName = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLShowCode = New DevExpress.XtraBars.BarButtonItem
        Me.bbHTMLPreview = New DevExpress.XtraBars.BarButtonItem
        Me.bbEmailDesign = New DevExpress.XtraBars.BarButtonItem
        Me.bbEmailPreview = New DevExpress.XtraBars.BarButtonItem
        Me.bbEmailShowQUeryBuilder = New DevExpress.XtraBars.BarButtonItem
        Me.bbEmailDesigner = New DevExpress.XtraBars.BarButtonItem
        Me.bbRemiderDelete = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveAsReminders = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveAsFields = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveAsDesign = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveAsPreview = New DevExpress.XtraBars.BarButtonItem
        Me.bbSavePreview = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveAndCLose = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveandCloseReminders = New DevExpress.XtraBars.BarButtonItem
        Me.bbpreviewEmail = New DevExpress.XtraBars.BarButtonItem
        Me.bbSaveData = New DevExpress.XtraBars.BarButtonItem
        Me.bbpLookup = New DevExpress.XtraBars.BarButtonItem
        Me.RibbonPageQuery = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup23 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageColumn = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage
        Me.RibbonPageGroup20 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.XrDesignRibbonPageGroup1 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.RibbonPageGroupViews = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroupFormat = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.XrDesignRibbonPageGroup2 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.XrDesignRibbonPageGroup3 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.XrDesignRibbonPageGroup4 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.XrDesignRibbonPageGroup5 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.XrDesignRibbonPageGroup6 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageLayout = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
        Me.RibbonPageGroup21 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.PrintPreviewRibbonPageGroup2 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup7 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup3 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup4 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup5 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup6 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup25 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageSchedule = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup22 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup11 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup15 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup24 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageDashboard = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup17 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup18 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup19 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageWizard = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroup12 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup13 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup14 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup16 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageHTMLView = New DevExpress.XtraReports.UserDesigner.XRHtmlRibbonPage
        Me.XrDesignRibbonPageGroup9 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar
        Me.StyleControlGrey = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.XrDesignMdiController1 = New DevExpress.XtraReports.UserDesigner.XRDesignMdiController(Me.components)
        Me.XrTabbedMdiManager1 = New DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager(Me.components)
        Me.TabbedView110 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView109 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView108 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView107 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView106 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView105 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView104 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView103 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView102 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView101 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView100 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView99 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView98 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView97 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView96 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView95 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView94 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView93 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView92 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView91 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView90 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView89 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView88 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView87 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView86 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView85 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView84 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView83 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView82 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView81 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView80 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView79 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView78 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView77 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView76 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView75 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView74 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView73 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView72 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView71 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView70 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView69 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView68 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView67 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView66 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView65 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView64 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView63 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView62 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView61 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView60 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView59 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView58 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView57 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView56 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView55 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView54 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView53 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView52 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView51 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView50 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView49 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView48 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView47 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView46 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView45 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView44 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView43 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView42 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView41 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView40 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView39 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView38 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView37 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView36 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView35 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView34 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView33 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView32 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView31 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView30 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView29 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView28 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView27 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView26 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView25 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView24 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView23 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView22 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView21 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView20 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView19 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView18 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView17 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView16 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView15 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView14 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView13 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView12 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView11 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView10 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView9 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView8 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView7 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView6 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView5 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView4 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView3 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.TabbedView2 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.pnlContainerFillQuery = New System.Windows.Forms.SplitContainer
        Me.QueryBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
        Me.oledbMetadataProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider(Me.components)
        Me.ImageListMetadataTree = New System.Windows.Forms.ImageList(Me.components)
        Me.MssqlSyntaxProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider(Me.components)
        Me.SplitContainerBottom = New System.Windows.Forms.SplitContainer
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.SyntaxEditorControl1 = New DevExpress.XtraRichEdit.RichEditControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnQueryBuidler = New System.Windows.Forms.Button
        Me.GridEXResultsQuery = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnCloseXMLQuery = New System.Windows.Forms.Button
        Me.uiBtnExportXMLQuery = New System.Windows.Forms.Button
        Me.uiBtnExportExcelQuery = New System.Windows.Forms.Button
        Me.plainTextSQLBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder(Me.components)
        Me.panelDashboard = New System.Windows.Forms.Panel
        Me.GridEXDashboard = New Janus.Windows.GridEX.GridEX
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkAutoReziseColumnsDashboard = New System.Windows.Forms.CheckBox
        Me.uiBtnFiltersDashboard = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.uiBtnDashDesigneColumns = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.XtraTabControlDashboard = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPageDashboard = New DevExpress.XtraTab.XtraTabPage
        Me.TabControlDashboard = New DevExpress.XtraPrinting.Control.PrintControl
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.pnlReminders = New System.Windows.Forms.Panel
        Me.pnlRemindersFill = New System.Windows.Forms.Panel
        Me.pnlRemindersRight = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btncc = New DevExpress.XtraEditors.DropDownButton
        Me.btnTo = New DevExpress.XtraEditors.DropDownButton
        Me.btnToSendNow = New DevExpress.XtraEditors.DropDownButton
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.pnlReportCover = New System.Windows.Forms.Panel
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplicationMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrDesignDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReportExplorerDockPanel1.SuspendLayout()
        Me.PropertyGridDockPanel1.SuspendLayout()
        Me.ToolBoxDockPanel1.SuspendLayout()
        Me.GroupAndSortDockPanel1.SuspendLayout()
        Me.ErrorListDockPanel1.SuspendLayout()
        Me.FieldListDockPanel1.SuspendLayout()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleControlGrey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrDesignMdiController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTabbedMdiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView110, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView109, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView108, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView107, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView106, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView105, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView104, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView103, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView102, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView101, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView99, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView98, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView97, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView96, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView95, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView94, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView93, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView92, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView91, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView90, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView89, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView88, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView87, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView86, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView85, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView83, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView82, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView81, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView79, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView78, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView77, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView76, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView75, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView74, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView72, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView69, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView68, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView67, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView66, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlContainerFillQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainerFillQuery.Panel1.SuspendLayout()
        Me.pnlContainerFillQuery.Panel2.SuspendLayout()
        Me.pnlContainerFillQuery.SuspendLayout()
        CType(Me.SplitContainerBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerBottom.Panel1.SuspendLayout()
        Me.SplitContainerBottom.Panel2.SuspendLayout()
        Me.SplitContainerBottom.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.panelDashboard.SuspendLayout()
        CType(Me.GridEXDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.XtraTabControlDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlDashboard.SuspendLayout()
        Me.XtraTabPageDashboard.SuspendLayout()
        Me.pnlReminders.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XrDesignRibbonController1
        '
        Me.XrDesignRibbonController1.RibbonControl = Me.RibbonControl
        Me.XrDesignRibbonController1.RibbonStatusBar = Me.RibbonStatusBar1
        Me.XrDesignRibbonController1.XRDesignDockManager = Me.XrDesignDockManager1
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.ApplicationMenu1
        Me.RibbonControl.ApplicationButtonText = Nothing
        Me.RibbonControl.ApplicationCaption = "Report Designer"
        Me.RibbonControl.BackColor = System.Drawing.SystemColors.Control
        Me.RibbonControl.Controller = Me.StyleControlWhite
        Me.RibbonControl.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.CommandBarItem1, Me.CommandBarItem2, Me.CommandBarItem3, Me.CommandBarItem4, Me.CommandBarItem5, Me.CommandBarItem6, Me.CommandBarItem7, Me.CommandBarItem8, Me.CommandBarItem9, Me.CommandBarItem10, Me.CommandBarItem11, Me.CommandBarItem12, Me.CommandBarItem13, Me.CommandBarItem14, Me.CommandBarItem15, Me.CommandBarItem16, Me.CommandBarItem17, Me.CommandBarItem18, Me.CommandBarItem19, Me.CommandBarItem20, Me.CommandBarItem21, Me.CommandBarItem22, Me.CommandBarItem23, Me.CommandBarItem24, Me.CommandBarItem25, Me.CommandBarItem26, Me.CommandColorBarItem1, Me.CommandColorBarItem2, Me.CommandBarItem27, Me.CommandBarItem28, Me.CommandBarItem29, Me.CommandBarItem30, Me.CommandBarItem35, Me.CommandBarItem36, Me.CommandBarItem37, Me.CommandBarItem38, Me.CommandBarItem39, Me.CommandBarItem40, Me.CommandBarItem41, Me.CommandBarItem42, Me.CommandBarItem43, Me.CommandBarItem44, Me.CommandBarItem45, Me.CommandBarItem46, Me.BarEditItem1, Me.BarEditItem2, Me.BarDockPanelsListItem1, Me.ScriptsCommandBarItem1, Me.CommandBarItem47, Me.CommandBarItem48, Me.CommandBarItem49, Me.CommandBarItem50, Me.CommandBarItem51, Me.CommandBarItem52, Me.CommandBarItem53, Me.XrDesignBarButtonGroup1, Me.XrDesignBarButtonGroup2, Me.XrDesignBarButtonGroup3, Me.XrDesignBarButtonGroup4, Me.XrDesignBarButtonGroup5, Me.XrDesignBarButtonGroup6, Me.XrDesignBarButtonGroup7, Me.XrDesignBarButtonGroup8, Me.XrDesignBarButtonGroup9, Me.PrintPreviewBarItem1, Me.PrintPreviewBarItem3, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem26, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarItem29, Me.PrintPreviewBarItem30, Me.PrintPreviewBarItem31, Me.PrintPreviewBarItem32, Me.PrintPreviewBarItem33, Me.PrintPreviewBarItem34, Me.PrintPreviewBarItem35, Me.PrintPreviewBarItem36, Me.PrintPreviewBarItem37, Me.PrintPreviewBarItem38, Me.PrintPreviewBarItem39, Me.PrintPreviewBarItem40, Me.PrintPreviewBarItem41, Me.PrintPreviewBarItem42, Me.PrintPreviewBarItem43, Me.PrintPreviewBarItem44, Me.PrintPreviewBarItem45, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.ProgressBarEditItem1, Me.PrintPreviewBarItem48, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.ZoomTrackBarEditItem1, Me.bbSaveDesign, Me.mnu_Designer, Me.mnu_Scripts, Me.mnu_RunReport, Me.BarButtonItemSpacer, Me.BarButtonItemSpacer2, Me.bbSaveFields, Me.Mnu_RunQuery, Me.mnu_PropertiesQuery, Me.mnu_MapQuery, Me.mnu_AddTableQuery, Me.mnu_StatsQuery, Me.mnu_DataDictionaryQuery, Me.mnu_SettingsQuery, Me.BarButtonItemspacer3, Me.mnu_saveTables, Me.mnu_TablesUndo, Me.Mnu_RunTable, Me.mnu_ConvertTablesToQuery, Me.mnu_AddTableTables, Me.mnu_MapTables, Me.mnu_StatsTable, Me.mnu_DataDictionaryTable, Me.mnu_SettingsTable, Me.mnu_CloseTable, Me.mnu_saveDashboard, Me.mnu_UndoDashboard, Me.nu_RunDashboard, Me.mnu_ColumnsDashboard, Me.mnu_MathDashboard, Me.mnu_CloseDashboard, Me.mnu_CalculatedFields, Me.mnu_HelpTabelBuilder, Me.BarButtonItem2, Me.mnu_Formatting, Me.mnu_FormatRules, Me.bbSaveReminders, Me.bbHTMLLeft, Me.bbHTMLCenter, Me.bbHTMLRitgh, Me.bbHTMLJustify, Me.bbHTMLBold, Me.bbHTMLItalic, Me.bbHTMLUnderline, Me.bbHTMLSpelling, Me.bbHTMLInsertField, Me.bbHTMLInsertImage, Me.bbHTMLAttachFile, Me.bbHTMLName, Me.bbHTMLShowCode, Me.bbHTMLPreview, Me.bbEmailDesign, Me.bbEmailPreview, Me.bbEmailShowQUeryBuilder, Me.bbEmailDesigner, Me.bbRemiderDelete, Me.bbSaveAsReminders, Me.bbSaveAsFields, Me.bbSaveAsDesign, Me.bbSaveAsPreview, Me.bbSavePreview, Me.bbSaveAndCLose, Me.bbSaveandCloseReminders, Me.bbpreviewEmail, Me.bbSaveData, Me.bbpLookup})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 205
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageQuery, Me.RibbonPageColumn, Me.RibbonPageLayout, Me.RibbonPageSchedule, Me.RibbonPageDashboard, Me.RibbonPageWizard, Me.RibbonPageHTMLView})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RecentlyUsedItemsComboBox1, Me.DesignRepositoryItemComboBox1, Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1})
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowPageHeadersInFormCaption = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowQatLocationSelector = False
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1456, 120)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'ApplicationMenu1
        '
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem52, True)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem53, True)
        Me.ApplicationMenu1.Name = "ApplicationMenu1"
        Me.ApplicationMenu1.Ribbon = Me.RibbonControl
        Me.ApplicationMenu1.ShowRightPane = True
        '
        'CommandBarItem52
        '
        Me.CommandBarItem52.Caption = "Close"
        Me.CommandBarItem52.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CloseReport
        Me.CommandBarItem52.Enabled = False
        Me.CommandBarItem52.Id = 58
        Me.CommandBarItem52.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4)
        Me.CommandBarItem52.Name = "CommandBarItem52"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem33.Text = "Close (Ctrl+F4)"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Close the current report."
        SuperToolTip17.Items.Add(ToolTipTitleItem33)
        SuperToolTip17.Items.Add(ToolTipItem18)
        SuperToolTip17.MaxWidth = 210
        Me.CommandBarItem52.SuperTip = SuperToolTip17
        '
        'CommandBarItem53
        '
        Me.CommandBarItem53.Caption = "Exit"
        Me.CommandBarItem53.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Exit
        Me.CommandBarItem53.Enabled = False
        Me.CommandBarItem53.Id = 59
        Me.CommandBarItem53.Name = "CommandBarItem53"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub
End Class
