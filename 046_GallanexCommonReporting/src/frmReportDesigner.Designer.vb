Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.XrDesignRibbonController1 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonController()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ApplicationMenu1 = New DevExpress.XtraBars.Ribbon.ApplicationMenu(Me.components)
        Me.CommandBarItem52 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem53 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem1 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem2 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem3 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem4 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem5 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem6 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem7 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem8 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem9 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem10 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem11 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem12 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem13 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem14 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem15 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem16 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem17 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem18 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem19 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem20 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem21 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem22 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem23 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem24 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem25 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem26 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandColorBarItem1 = New DevExpress.XtraReports.UserDesigner.CommandColorBarItem()
        Me.CommandColorBarItem2 = New DevExpress.XtraReports.UserDesigner.CommandColorBarItem()
        Me.CommandBarItem27 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem28 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem29 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem30 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem35 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem36 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem37 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem38 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem39 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem40 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem41 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem42 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem43 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem44 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem45 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem46 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RecentlyUsedItemsComboBox1 = New DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.DesignRepositoryItemComboBox1 = New DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox()
        Me.BarDockPanelsListItem1 = New DevExpress.XtraReports.UserDesigner.BarDockPanelsListItem()
        Me.ScriptsCommandBarItem1 = New DevExpress.XtraReports.UserDesigner.ScriptsCommandBarItem()
        Me.CommandBarItem47 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem48 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem49 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem50 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.CommandBarItem51 = New DevExpress.XtraReports.UserDesigner.CommandBarItem()
        Me.XrDesignBarButtonGroup1 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup2 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup3 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup4 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup5 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup6 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup7 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup8 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.XrDesignBarButtonGroup9 = New DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup()
        Me.PrintPreviewBarItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem6 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem18 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem19 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem20 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem21 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem22 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem23 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem24 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem26 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem27 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem28 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem29 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem30 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem31 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem32 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem33 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem34 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem35 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem36 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem37 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem38 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem39 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem40 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem41 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem42 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem43 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem44 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem45 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem1 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.PrintPreviewBarItem48 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.ZoomTrackBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.mnu_SaveReport = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Designer = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Scripts = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_RunReport = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CloseReport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSpacer = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSpacer2 = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CloseHTMLView = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_saveQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.Mnu_RunQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_PropertiesQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_MapQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_AddTableQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_StatsQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_DataDictionaryQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_SettingsQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CloseQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_QueryUndo = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemspacer3 = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_ClosePrivew = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_saveTables = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_TablesUndo = New DevExpress.XtraBars.BarButtonItem()
        Me.Mnu_RunTable = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_ConvertTablesToQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_AddTableTables = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_MapTables = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_StatsTable = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_DataDictionaryTable = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_SettingsTable = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CloseTable = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_saveDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_UndoDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.nu_RunDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_ColumnsDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_MathDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CloseDashboard = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_CalculatedFields = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageColumn = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage()
        Me.XrDesignRibbonPageGroup1 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.XrDesignRibbonPageGroup2 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.XrDesignRibbonPageGroup3 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.XrDesignRibbonPageGroup4 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.XrDesignRibbonPageGroup5 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.XrDesignRibbonPageGroup6 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageLayout = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage()
        Me.PrintPreviewRibbonPageGroup2 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup7 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup3 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup4 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup5 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup6 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageDashboard = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup17 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup18 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup19 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageTables = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup12 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup13 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup14 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup15 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup16 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageQuery = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup11 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.XrHtmlRibbonPage1 = New DevExpress.XtraReports.UserDesigner.XRHtmlRibbonPage()
        Me.XrDesignRibbonPageGroup9 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.XrDesignDockManager1 = New DevExpress.XtraReports.UserDesigner.XRDesignDockManager()
        Me.panelContainer2 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.FieldListDockPanel1 = New DevExpress.XtraReports.UserDesigner.FieldListDockPanel()
        Me.FieldListDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.ReportExplorerDockPanel1 = New DevExpress.XtraReports.UserDesigner.ReportExplorerDockPanel()
        Me.ReportExplorerDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.ToolBoxDockPanel1 = New DevExpress.XtraReports.UserDesigner.ToolBoxDockPanel()
        Me.ToolBoxDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.PropertyGridDockPanel1 = New DevExpress.XtraReports.UserDesigner.PropertyGridDockPanel()
        Me.PropertyGridDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.panelContainer3 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.GroupAndSortDockPanel1 = New DevExpress.XtraReports.UserDesigner.GroupAndSortDockPanel()
        Me.GroupAndSortDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.ErrorListDockPanel1 = New DevExpress.XtraReports.UserDesigner.ErrorListDockPanel()
        Me.ErrorListDockPanel1_Container = New DevExpress.XtraReports.UserDesigner.DesignControlContainer()
        Me.XrDesignMdiController1 = New DevExpress.XtraReports.UserDesigner.XRDesignMdiController()
        Me.XrTabbedMdiManager1 = New DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager(Me.components)
        Me.pnlContainerFillQuery = New System.Windows.Forms.SplitContainer
        Me.QueryBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
        Me.oledbMetadataProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider(Me.components)
        Me.ImageListMetadataTree = New System.Windows.Forms.ImageList(Me.components)
        Me.MssqlSyntaxProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider(Me.components)
        Me.SplitContainerBottom = New System.Windows.Forms.SplitContainer
        Me.SyntaxEditorControl1 = New Global.Gallanex.Common.Utilities.SyntaxRichTextBox
        Me.uiBtnExportXMLQuery = New System.Windows.Forms.Button
        Me.uiBtnExportExcelQuery = New System.Windows.Forms.Button
        Me.GridEXResultsQuery = New Janus.Windows.GridEX.GridEX
        Me.pnlContainerFillTables = New System.Windows.Forms.Panel
        Me.SplitContainerTableBuilder = New System.Windows.Forms.SplitContainer
        Me.queryBuilderTables = New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
        Me.SplitContainerTableBuilderBottom = New System.Windows.Forms.SplitContainer
        Me.uiBtnExportXMLTables = New System.Windows.Forms.Button
        Me.uiBtnExportExcelTables = New System.Windows.Forms.Button
        Me.GridEXResultsTable = New Janus.Windows.GridEX.GridEX
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkSystemTables = New System.Windows.Forms.CheckBox
        Me.imageList16 = New System.Windows.Forms.ImageList(Me.components)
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

        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplicationMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrDesignDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelContainer2.SuspendLayout()
        Me.FieldListDockPanel1.SuspendLayout()
        Me.ReportExplorerDockPanel1.SuspendLayout()
        Me.ToolBoxDockPanel1.SuspendLayout()
        Me.PropertyGridDockPanel1.SuspendLayout()
        Me.panelContainer3.SuspendLayout()
        Me.GroupAndSortDockPanel1.SuspendLayout()
        Me.ErrorListDockPanel1.SuspendLayout()
        CType(Me.XrTabbedMdiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainerFillQuery.Panel1.SuspendLayout()
        Me.pnlContainerFillQuery.Panel2.SuspendLayout()
        Me.pnlContainerFillQuery.SuspendLayout()
        Me.SplitContainerBottom.Panel1.SuspendLayout()
        Me.SplitContainerBottom.Panel2.SuspendLayout()
        Me.SplitContainerBottom.SuspendLayout()
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainerFillTables.SuspendLayout()
        Me.SplitContainerTableBuilder.Panel1.SuspendLayout()
        Me.SplitContainerTableBuilder.Panel2.SuspendLayout()
        Me.SplitContainerTableBuilder.SuspendLayout()
        Me.SplitContainerTableBuilderBottom.Panel2.SuspendLayout()
        Me.SplitContainerTableBuilderBottom.SuspendLayout()
        CType(Me.GridEXResultsTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.panelDashboard.SuspendLayout()
        CType(Me.GridEXDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.XtraTabControlDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlDashboard.SuspendLayout()
        Me.XtraTabPageDashboard.SuspendLayout()
        Me.SuspendLayout()
        '
        'XrDesignRibbonController1
        '
        Me.XrDesignRibbonController1.RibbonControl = Me.RibbonControl
        Me.XrDesignRibbonController1.RibbonStatusBar = Me.RibbonStatusBar1
        Me.XrDesignRibbonController1.XRDesignDockManager = Me.XrDesignDockManager1
        Me.XrDesignRibbonController1.XRDesignPanel = Nothing
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.ApplicationMenu1
        Me.RibbonControl.ApplicationButtonText = Nothing
        Me.RibbonControl.ApplicationCaption = "Report Designer"
        Me.RibbonControl.ApplicationIcon = CType(resources.GetObject("RibbonControl.ApplicationIcon"), System.Drawing.Bitmap)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.ExpandCollapseItem.Name = ""
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.CommandBarItem1, Me.CommandBarItem2, Me.CommandBarItem3, Me.CommandBarItem4, Me.CommandBarItem5, Me.CommandBarItem6, Me.CommandBarItem7, Me.CommandBarItem8, Me.CommandBarItem9, Me.CommandBarItem10, Me.CommandBarItem11, Me.CommandBarItem12, Me.CommandBarItem13, Me.CommandBarItem14, Me.CommandBarItem15, Me.CommandBarItem16, Me.CommandBarItem17, Me.CommandBarItem18, Me.CommandBarItem19, Me.CommandBarItem20, Me.CommandBarItem21, Me.CommandBarItem22, Me.CommandBarItem23, Me.CommandBarItem24, Me.CommandBarItem25, Me.CommandBarItem26, Me.CommandColorBarItem1, Me.CommandColorBarItem2, Me.CommandBarItem27, Me.CommandBarItem28, Me.CommandBarItem29, Me.CommandBarItem30, Me.CommandBarItem35, Me.CommandBarItem36, Me.CommandBarItem37, Me.CommandBarItem38, Me.CommandBarItem39, Me.CommandBarItem40, Me.CommandBarItem41, Me.CommandBarItem42, Me.CommandBarItem43, Me.CommandBarItem44, Me.CommandBarItem45, Me.CommandBarItem46, Me.BarEditItem1, Me.BarEditItem2, Me.BarDockPanelsListItem1, Me.ScriptsCommandBarItem1, Me.CommandBarItem47, Me.CommandBarItem48, Me.CommandBarItem49, Me.CommandBarItem50, Me.CommandBarItem51, Me.CommandBarItem52, Me.CommandBarItem53, Me.XrDesignBarButtonGroup1, Me.XrDesignBarButtonGroup2, Me.XrDesignBarButtonGroup3, Me.XrDesignBarButtonGroup4, Me.XrDesignBarButtonGroup5, Me.XrDesignBarButtonGroup6, Me.XrDesignBarButtonGroup7, Me.XrDesignBarButtonGroup8, Me.XrDesignBarButtonGroup9, Me.PrintPreviewBarItem1, Me.PrintPreviewBarItem3, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem6, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem8, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem26, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarItem29, Me.PrintPreviewBarItem30, Me.PrintPreviewBarItem31, Me.PrintPreviewBarItem32, Me.PrintPreviewBarItem33, Me.PrintPreviewBarItem34, Me.PrintPreviewBarItem35, Me.PrintPreviewBarItem36, Me.PrintPreviewBarItem37, Me.PrintPreviewBarItem38, Me.PrintPreviewBarItem39, Me.PrintPreviewBarItem40, Me.PrintPreviewBarItem41, Me.PrintPreviewBarItem42, Me.PrintPreviewBarItem43, Me.PrintPreviewBarItem44, Me.PrintPreviewBarItem45, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.ProgressBarEditItem1, Me.PrintPreviewBarItem48, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.ZoomTrackBarEditItem1, Me.mnu_SaveReport, Me.mnu_Designer, Me.mnu_Scripts, Me.mnu_RunReport, Me.mnu_CloseReport, Me.BarButtonItemSpacer, Me.BarButtonItemSpacer2, Me.mnu_CloseHTMLView, Me.mnu_saveQuery, Me.Mnu_RunQuery, Me.mnu_PropertiesQuery, Me.mnu_MapQuery, Me.mnu_AddTableQuery, Me.mnu_StatsQuery, Me.mnu_DataDictionaryQuery, Me.mnu_SettingsQuery, Me.mnu_CloseQuery, Me.mnu_QueryUndo, Me.BarButtonItemspacer3, Me.mnu_ClosePrivew, Me.mnu_saveTables, Me.mnu_TablesUndo, Me.Mnu_RunTable, Me.mnu_ConvertTablesToQuery, Me.mnu_AddTableTables, Me.mnu_MapTables, Me.mnu_StatsTable, Me.mnu_DataDictionaryTable, Me.mnu_SettingsTable, Me.mnu_CloseTable, Me.mnu_saveDashboard, Me.mnu_UndoDashboard, Me.nu_RunDashboard, Me.mnu_ColumnsDashboard, Me.mnu_MathDashboard, Me.mnu_CloseDashboard, Me.mnu_CalculatedFields})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 165
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageColumn, Me.RibbonPageLayout, Me.RibbonPageDashboard, Me.RibbonPageTables, Me.RibbonPageQuery, Me.XrHtmlRibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RecentlyUsedItemsComboBox1, Me.DesignRepositoryItemComboBox1, Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1})
        Me.RibbonControl.SelectedPage = Me.RibbonPageColumn
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1211, 148)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.TransparentEditors = True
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
        Me.CommandBarItem52.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Close
        Me.CommandBarItem52.Enabled = False
        Me.CommandBarItem52.Id = 58
        Me.CommandBarItem52.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.CommandBarItem52.Name = "CommandBarItem52"
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem1.Text = "Close (Ctrl+F4)"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Close the current report."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.MaxWidth = 210
        Me.CommandBarItem52.SuperTip = SuperToolTip1
        '
        'CommandBarItem53
        '
        Me.CommandBarItem53.Caption = "Exit"
        Me.CommandBarItem53.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Exit
        Me.CommandBarItem53.Enabled = False
        Me.CommandBarItem53.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Exit
        Me.CommandBarItem53.Id = 59
        Me.CommandBarItem53.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_ExitLarge
        Me.CommandBarItem53.Name = "CommandBarItem53"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Exit"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Close the report designer."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.CommandBarItem53.SuperTip = SuperToolTip2
        '
        'CommandBarItem1
        '
        Me.CommandBarItem1.Caption = "Align to Grid"
        Me.CommandBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignToGrid
        Me.CommandBarItem1.Enabled = False
        Me.CommandBarItem1.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignToGrid
        Me.CommandBarItem1.Id = 1
        Me.CommandBarItem1.Name = "CommandBarItem1"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "Align to Grid"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Align the positions of the selected controls to the grid."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.CommandBarItem1.SuperTip = SuperToolTip3
        '
        'CommandBarItem2
        '
        Me.CommandBarItem2.Caption = "Align Lefts"
        Me.CommandBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignLeft
        Me.CommandBarItem2.Enabled = False
        Me.CommandBarItem2.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignLeft
        Me.CommandBarItem2.Id = 2
        Me.CommandBarItem2.Name = "CommandBarItem2"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "Align Lefts"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Left align the selected controls."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.CommandBarItem2.SuperTip = SuperToolTip4
        '
        'CommandBarItem3
        '
        Me.CommandBarItem3.Caption = "Align Centers"
        Me.CommandBarItem3.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignVerticalCenters
        Me.CommandBarItem3.Enabled = False
        Me.CommandBarItem3.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignVerticalCenters
        Me.CommandBarItem3.Id = 3
        Me.CommandBarItem3.Name = "CommandBarItem3"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "Align Centers"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Align the centers of the selected controls vertically."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.CommandBarItem3.SuperTip = SuperToolTip5
        '
        'CommandBarItem4
        '
        Me.CommandBarItem4.Caption = "Align Rights"
        Me.CommandBarItem4.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignRight
        Me.CommandBarItem4.Enabled = False
        Me.CommandBarItem4.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignRight
        Me.CommandBarItem4.Id = 4
        Me.CommandBarItem4.Name = "CommandBarItem4"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "Align Rights"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Right align the selected controls."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.CommandBarItem4.SuperTip = SuperToolTip6
        '
        'CommandBarItem5
        '
        Me.CommandBarItem5.Caption = "Align Tops"
        Me.CommandBarItem5.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTop
        Me.CommandBarItem5.Enabled = False
        Me.CommandBarItem5.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignTop
        Me.CommandBarItem5.Id = 5
        Me.CommandBarItem5.Name = "CommandBarItem5"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Align Tops"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Align the tops of the selected controls."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.CommandBarItem5.SuperTip = SuperToolTip7
        '
        'CommandBarItem6
        '
        Me.CommandBarItem6.Caption = "Align Middles"
        Me.CommandBarItem6.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignHorizontalCenters
        Me.CommandBarItem6.Enabled = False
        Me.CommandBarItem6.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignHorizontalCenters
        Me.CommandBarItem6.Id = 6
        Me.CommandBarItem6.Name = "CommandBarItem6"
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Align Middles"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Align the centers of the selected controls horizontally."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.CommandBarItem6.SuperTip = SuperToolTip8
        '
        'CommandBarItem7
        '
        Me.CommandBarItem7.Caption = "Align Bottoms"
        Me.CommandBarItem7.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignBottom
        Me.CommandBarItem7.Enabled = False
        Me.CommandBarItem7.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignBottom
        Me.CommandBarItem7.Id = 7
        Me.CommandBarItem7.Name = "CommandBarItem7"
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Align Bottoms"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Align the bottoms of the selected controls."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.CommandBarItem7.SuperTip = SuperToolTip9
        '
        'CommandBarItem8
        '
        Me.CommandBarItem8.Caption = "Make Same Width"
        Me.CommandBarItem8.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlWidth
        Me.CommandBarItem8.Enabled = False
        Me.CommandBarItem8.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_SizeToControlWidth
        Me.CommandBarItem8.Id = 8
        Me.CommandBarItem8.Name = "CommandBarItem8"
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Make Same Width"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Make the selected controls have the same width."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.CommandBarItem8.SuperTip = SuperToolTip10
        '
        'CommandBarItem9
        '
        Me.CommandBarItem9.Caption = "Size to Grid"
        Me.CommandBarItem9.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToGrid
        Me.CommandBarItem9.Enabled = False
        Me.CommandBarItem9.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_SizeToGrid
        Me.CommandBarItem9.Id = 9
        Me.CommandBarItem9.Name = "CommandBarItem9"
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Size to Grid"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Size the selected controls to the grid."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.CommandBarItem9.SuperTip = SuperToolTip11
        '
        'CommandBarItem10
        '
        Me.CommandBarItem10.Caption = "Make Same Height"
        Me.CommandBarItem10.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlHeight
        Me.CommandBarItem10.Enabled = False
        Me.CommandBarItem10.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_SizeToControlHeight
        Me.CommandBarItem10.Id = 10
        Me.CommandBarItem10.Name = "CommandBarItem10"
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Make Same Height"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Make the selected controls have the same height."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.CommandBarItem10.SuperTip = SuperToolTip12
        '
        'CommandBarItem11
        '
        Me.CommandBarItem11.Caption = "Make Same Size"
        Me.CommandBarItem11.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControl
        Me.CommandBarItem11.Enabled = False
        Me.CommandBarItem11.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_SizeToControl
        Me.CommandBarItem11.Id = 11
        Me.CommandBarItem11.Name = "CommandBarItem11"
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Make Same Size"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Make the selected controls have the same size."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.CommandBarItem11.SuperTip = SuperToolTip13
        '
        'CommandBarItem12
        '
        Me.CommandBarItem12.Caption = "Make Horizontal Spacing Equal"
        Me.CommandBarItem12.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceMakeEqual
        Me.CommandBarItem12.Enabled = False
        Me.CommandBarItem12.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_HorizSpaceMakeEqual
        Me.CommandBarItem12.Id = 12
        Me.CommandBarItem12.Name = "CommandBarItem12"
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "Make Horizontal Spacing Equal"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Make the horizontal spacing between the selected controls equal."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.CommandBarItem12.SuperTip = SuperToolTip14
        '
        'CommandBarItem13
        '
        Me.CommandBarItem13.Caption = "Increase Horizontal Spacing"
        Me.CommandBarItem13.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceIncrease
        Me.CommandBarItem13.Enabled = False
        Me.CommandBarItem13.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_HorizSpaceIncrease
        Me.CommandBarItem13.Id = 13
        Me.CommandBarItem13.Name = "CommandBarItem13"
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Increase Horizontal Spacing"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Increase the horizontal spacing between the selected controls."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.CommandBarItem13.SuperTip = SuperToolTip15
        '
        'CommandBarItem14
        '
        Me.CommandBarItem14.Caption = "Decrease Horizontal Spacing"
        Me.CommandBarItem14.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceDecrease
        Me.CommandBarItem14.Enabled = False
        Me.CommandBarItem14.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_HorizSpaceDecrease
        Me.CommandBarItem14.Id = 14
        Me.CommandBarItem14.Name = "CommandBarItem14"
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Decrease Horizontal Spacing"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Decrease the horizontal spacing between the selected controls."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.CommandBarItem14.SuperTip = SuperToolTip16
        '
        'CommandBarItem15
        '
        Me.CommandBarItem15.Caption = "Remove Horizontal Spacing"
        Me.CommandBarItem15.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceConcatenate
        Me.CommandBarItem15.Enabled = False
        Me.CommandBarItem15.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_HorizSpaceConcatenate
        Me.CommandBarItem15.Id = 15
        Me.CommandBarItem15.Name = "CommandBarItem15"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Remove Horizontal Spacing"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Remove the horizontal spacing between the selected controls."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.CommandBarItem15.SuperTip = SuperToolTip17
        '
        'CommandBarItem16
        '
        Me.CommandBarItem16.Caption = "Make Vertical Spacing Equal"
        Me.CommandBarItem16.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceMakeEqual
        Me.CommandBarItem16.Enabled = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
