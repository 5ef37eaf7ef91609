Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Partial Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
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
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.PrintRibbonController1 = New DevExpress.XtraPrinting.Preview.PrintRibbonController(Me.components)
        Me.PrintControl1 = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.StyleControlGrey = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.PrintPreviewBarItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.mnu_Print = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.mnu_QuickPrint = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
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
        Me.mnu_Close = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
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
        Me.PrintPreviewBarItem46 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem47 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem1 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.PrintPreviewBarItem48 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.ZoomTrackBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.mnu_Preview = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewBarItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintRibbonController2 = New DevExpress.XtraPrinting.Preview.PrintRibbonController(Me.components)
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem2 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem()
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.PrintPreviewBarItem89 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.ZoomTrackBarEditItem2 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem()
        Me.RepositoryItemZoomTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.PrintPreviewBarItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem23 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem24 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem25 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem49 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem50 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem51 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem52 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem53 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem54 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem55 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem56 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem57 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem58 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem59 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem60 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem61 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem62 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem63 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem64 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem65 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem67 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem68 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem69 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem70 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem71 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem72 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem73 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem74 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem75 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem76 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem77 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem78 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem79 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem80 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem81 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem82 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem83 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem84 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem85 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem86 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem87 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem88 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.mnu_ClosePreview = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_home = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Paramteres2 = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Parameters = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Preview2 = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_ShowQuery = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_Help = New DevExpress.XtraBars.BarButtonItem()
        Me.mnu_helpPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.ribbonGallerySkins = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.RibbonPageRun = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage()
        Me.PrintPreviewRibbonPageGroup2 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup7 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.RibbonPagePreview = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage()
        Me.PrintPreviewRibbonPageGroup3 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup9 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup4 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup5 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup6 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.PrintPreviewRibbonPageGroup8 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboReportCriteria = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkHideDetails = New System.Windows.Forms.CheckBox()
        Me.uiPanelScriptParameters = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtScriptParameters = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlCurrentWhereClause = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCurrentWhereClause = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.uiPanelHeaderContainer = New System.Windows.Forms.Panel()
        Me.chkUseCriteriaInFooter = New System.Windows.Forms.CheckBox()
        Me.lblReportFooterMissing = New System.Windows.Forms.Label()
        Me.lblReportNameMissing = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtReportFooter = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtReportName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StyleControlWhite = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        CType(Me.PrintRibbonController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleControlGrey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintRibbonController2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilterContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.uiPanelScriptParameters.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlCurrentWhereClause.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.uiPanelHeaderContainer.SuspendLayout()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintRibbonController1
        '
        Me.PrintRibbonController1.PrintControl = Me.PrintControl1
        Me.PrintRibbonController1.RibbonControl = Me.RibbonControl1
        Me.PrintRibbonController1.RibbonStatusBar = Me.RibbonStatusBar1
        '
        'PrintControl1
        '
        Me.PrintControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.PrintControl1.Location = New System.Drawing.Point(138, 189)
        Me.PrintControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PrintControl1.Name = "PrintControl1"
        Me.PrintControl1.Size = New System.Drawing.Size(564, 158)
        Me.PrintControl1.TabIndex = 0
        Me.PrintControl1.Visible = False
        '
        'RibbonControl1
        '
        Me.RibbonControl1.AllowMinimizeRibbon = False
        Me.RibbonControl1.ApplicationButtonImageOptions.Image = PrintRibbonControllerResources.run_Report_Green
        Me.RibbonControl1.ApplicationButtonText = Nothing
        Me.RibbonControl1.BackColor = System.Drawing.Color.Coral
        Me.RibbonControl1.Controller = Me.StyleControlGrey
        Me.RibbonControl1.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        '
        '
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.PrintPreviewBarItem1, Me.PrintPreviewBarItem3, Me.mnu_Print, Me.mnu_QuickPrint, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem8, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.mnu_Close, Me.PrintPreviewBarItem26, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarItem29, Me.PrintPreviewBarItem30, Me.PrintPreviewBarItem31, Me.PrintPreviewBarItem32, Me.PrintPreviewBarItem33, Me.PrintPreviewBarItem34, Me.PrintPreviewBarItem35, Me.PrintPreviewBarItem36, Me.PrintPreviewBarItem37, Me.PrintPreviewBarItem38, Me.PrintPreviewBarItem39, Me.PrintPreviewBarItem40, Me.PrintPreviewBarItem41, Me.PrintPreviewBarItem42, Me.PrintPreviewBarItem43, Me.PrintPreviewBarItem44, Me.PrintPreviewBarItem45, Me.PrintPreviewBarItem46, Me.PrintPreviewBarItem47, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.ProgressBarEditItem1, Me.PrintPreviewBarItem48, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.ZoomTrackBarEditItem1, Me.mnu_Preview, Me.PrintPreviewBarItem2, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem25, Me.PrintPreviewBarItem49, Me.PrintPreviewBarItem50, Me.PrintPreviewBarItem51, Me.PrintPreviewBarItem52, Me.PrintPreviewBarItem53, Me.PrintPreviewBarItem54, Me.PrintPreviewBarItem55, Me.PrintPreviewBarItem56, Me.PrintPreviewBarItem57, Me.PrintPreviewBarItem58, Me.PrintPreviewBarItem59, Me.PrintPreviewBarItem60, Me.PrintPreviewBarItem61, Me.PrintPreviewBarItem62, Me.PrintPreviewBarItem63, Me.PrintPreviewBarItem64, Me.PrintPreviewBarItem65, Me.PrintPreviewBarItem67, Me.PrintPreviewBarItem68, Me.PrintPreviewBarItem69, Me.PrintPreviewBarItem70, Me.PrintPreviewBarItem71, Me.PrintPreviewBarItem72, Me.PrintPreviewBarItem73, Me.PrintPreviewBarItem74, Me.PrintPreviewBarItem75, Me.PrintPreviewBarItem76, Me.PrintPreviewBarItem77, Me.PrintPreviewBarItem78, Me.PrintPreviewBarItem79, Me.PrintPreviewBarItem80, Me.PrintPreviewBarItem81, Me.PrintPreviewBarItem82, Me.PrintPreviewBarItem83, Me.PrintPreviewBarItem84, Me.PrintPreviewBarItem85, Me.PrintPreviewBarItem86, Me.PrintPreviewBarItem87, Me.PrintPreviewBarItem88, Me.BarStaticItem2, Me.ProgressBarEditItem2, Me.PrintPreviewBarItem89, Me.BarButtonItem2, Me.ZoomTrackBarEditItem2, Me.mnu_ClosePreview, Me.mnu_home, Me.BarButtonItem3, Me.mnu_Paramteres2, Me.mnu_Parameters, Me.mnu_Preview2, Me.mnu_ShowQuery, Me.mnu_Help, Me.mnu_helpPreview, Me.ribbonGallerySkins})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 129
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageRun, Me.RibbonPagePreview})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemProgressBar2, Me.RepositoryItemZoomTrackBar2})
        Me.RibbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1187, 115)
        Me.RibbonControl1.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.TransparentEditorsMode = DevExpress.Utils.DefaultBoolean.[True]
        '
        'StyleControlGrey
        '
        Me.StyleControlGrey.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.StyleControlGrey.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'StyleControlGrey.PropertiesBar
        '
        Me.StyleControlGrey.PropertiesBar.AllowLinkLighting = False
        '
        'PrintPreviewBarItem1
        '
        Me.PrintPreviewBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem1.Caption = "Bookmarks"
        Me.PrintPreviewBarItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem1.Enabled = False
        Me.PrintPreviewBarItem1.Id = 1
        Me.PrintPreviewBarItem1.Name = "PrintPreviewBarItem1"
        '
        '
        '
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem1.Text = "Document Map"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Open the Document Map, which allows you to navigate through a structural view of " &
    "the document."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.MaxWidth = 210
        Me.PrintPreviewBarItem1.SuperTip = SuperToolTip1
        '
        'PrintPreviewBarItem3
        '
        Me.PrintPreviewBarItem3.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem3.Caption = "Find"
        Me.PrintPreviewBarItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem3.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem3.Enabled = False
        Me.PrintPreviewBarItem3.Id = 3
        Me.PrintPreviewBarItem3.Name = "PrintPreviewBarItem3"
        '
        '
        '
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Find"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Show the Find dialog to find text in the document."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.PrintPreviewBarItem3.SuperTip = SuperToolTip2
        '
        'mnu_Print
        '
        Me.mnu_Print.Caption = "Print"
        Me.mnu_Print.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_Print.Enabled = False
        Me.mnu_Print.Id = 5
        Me.mnu_Print.ImageOptions.Image = CType(resources.GetObject("mnu_Print.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_Print.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Print.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_Print.LargeWidth = 50
        Me.mnu_Print.Name = "mnu_Print"
        '
        '
        '
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "Print (Ctrl+P)"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.mnu_Print.SuperTip = SuperToolTip3
        '
        'mnu_QuickPrint
        '
        Me.mnu_QuickPrint.Caption = "Quick Print"
        Me.mnu_QuickPrint.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_QuickPrint.Id = 6
        Me.mnu_QuickPrint.ImageOptions.Image = CType(resources.GetObject("mnu_QuickPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_QuickPrint.ImageOptions.LargeImage = CType(resources.GetObject("mnu_QuickPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_QuickPrint.LargeWidth = 50
        Me.mnu_QuickPrint.Name = "mnu_QuickPrint"
        '
        '
        '
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "Quick Print"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.mnu_QuickPrint.SuperTip = SuperToolTip4
        '
        'PrintPreviewBarItem7
        '
        Me.PrintPreviewBarItem7.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem7.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem7.Enabled = False
        Me.PrintPreviewBarItem7.Id = 7
        Me.PrintPreviewBarItem7.Name = "PrintPreviewBarItem7"
        '
        '
        '
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "Page Setup"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Show the Page Setup dialog."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.PrintPreviewBarItem7.SuperTip = SuperToolTip5
        '
        'PrintPreviewBarItem8
        '
        Me.PrintPreviewBarItem8.Caption = "Header/Footer"
        Me.PrintPreviewBarItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem8.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem8.Enabled = False
        Me.PrintPreviewBarItem8.Id = 8
        Me.PrintPreviewBarItem8.Name = "PrintPreviewBarItem8"
        '
        '
        '
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "Header and Footer"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Edit the header and footer of the document."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.PrintPreviewBarItem8.SuperTip = SuperToolTip6
        '
        'PrintPreviewBarItem9
        '
        Me.PrintPreviewBarItem9.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem9.Caption = "Scale"
        Me.PrintPreviewBarItem9.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem9.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem9.Enabled = False
        Me.PrintPreviewBarItem9.Id = 9
        Me.PrintPreviewBarItem9.Name = "PrintPreviewBarItem9"
        '
        '
        '
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Scale"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.PrintPreviewBarItem9.SuperTip = SuperToolTip7
        '
        'PrintPreviewBarItem10
        '
        Me.PrintPreviewBarItem10.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem10.Caption = "Pointer"
        Me.PrintPreviewBarItem10.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem10.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem10.Down = True
        Me.PrintPreviewBarItem10.Enabled = False
        Me.PrintPreviewBarItem10.GroupIndex = 1
        Me.PrintPreviewBarItem10.Id = 10
        Me.PrintPreviewBarItem10.Name = "PrintPreviewBarItem10"
        Me.PrintPreviewBarItem10.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        '
        '
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Mouse Pointer"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Show the mouse pointer."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.PrintPreviewBarItem10.SuperTip = SuperToolTip8
        '
        'PrintPreviewBarItem11
        '
        Me.PrintPreviewBarItem11.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem11.Caption = "Hand Tool"
        Me.PrintPreviewBarItem11.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem11.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem11.Enabled = False
        Me.PrintPreviewBarItem11.GroupIndex = 1
        Me.PrintPreviewBarItem11.Id = 11
        Me.PrintPreviewBarItem11.Name = "PrintPreviewBarItem11"
        Me.PrintPreviewBarItem11.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        '
        '
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Hand Tool"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.PrintPreviewBarItem11.SuperTip = SuperToolTip9
        '
        'PrintPreviewBarItem12
        '
        Me.PrintPreviewBarItem12.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem12.Caption = "Magnifier"
        Me.PrintPreviewBarItem12.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem12.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem12.Enabled = False
        Me.PrintPreviewBarItem12.GroupIndex = 1
        Me.PrintPreviewBarItem12.Id = 12
        Me.PrintPreviewBarItem12.Name = "PrintPreviewBarItem12"
        Me.PrintPreviewBarItem12.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        '
        '
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Magnifier"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a document zooms it so that a sing" &
    "le page becomes entirely visible, while clicking another time zooms it to 100% of" &
    " the normal size."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.PrintPreviewBarItem12.SuperTip = SuperToolTip10
        '
        'PrintPreviewBarItem13
        '
        Me.PrintPreviewBarItem13.Caption = "Zoom Out"
        Me.PrintPreviewBarItem13.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem13.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem13.Enabled = False
        Me.PrintPreviewBarItem13.Id = 13
        Me.PrintPreviewBarItem13.Name = "PrintPreviewBarItem13"
        '
        '
        '
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Zoom Out"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.PrintPreviewBarItem13.SuperTip = SuperToolTip11
        '
        'PrintPreviewBarItem14
        '
        Me.PrintPreviewBarItem14.Caption = "Zoom In"
        Me.PrintPreviewBarItem14.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem14.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem14.Enabled = False
        Me.PrintPreviewBarItem14.Id = 14
        Me.PrintPreviewBarItem14.Name = "PrintPreviewBarItem14"
        '
        '
        '
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Zoom In"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.PrintPreviewBarItem14.SuperTip = SuperToolTip12
        '
        'PrintPreviewBarItem15
        '
        Me.PrintPreviewBarItem15.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem15.Caption = "Zoom"
        Me.PrintPreviewBarItem15.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem15.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem15.Enabled = False
        Me.PrintPreviewBarItem15.Id = 15
        Me.PrintPreviewBarItem15.Name = "PrintPreviewBarItem15"
        '
        '
        '
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Zoom"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Change the zoom level of the document preview."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.PrintPreviewBarItem15.SuperTip = SuperToolTip13
        '
        'PrintPreviewBarItem16
        '
        Me.PrintPreviewBarItem16.Caption = "First Page"
        Me.PrintPreviewBarItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem16.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem16.Enabled = False
        Me.PrintPreviewBarItem16.Id = 16
        Me.PrintPreviewBarItem16.Name = "PrintPreviewBarItem16"
        '
        '
        '
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "First Page (Ctrl+Home)"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Navigate to the first page of the document."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.PrintPreviewBarItem16.SuperTip = SuperToolTip14
        '
        'PrintPreviewBarItem17
        '
        Me.PrintPreviewBarItem17.Caption = "Previous Page"
        Me.PrintPreviewBarItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem17.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem17.Enabled = False
        Me.PrintPreviewBarItem17.Id = 17
        Me.PrintPreviewBarItem17.Name = "PrintPreviewBarItem17"
        '
        '
        '
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Previous Page (PageUp)"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Navigate to the previous page of the document."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.PrintPreviewBarItem17.SuperTip = SuperToolTip15
        '
        'PrintPreviewBarItem18
        '
        Me.PrintPreviewBarItem18.Caption = "Next  Page "
        Me.PrintPreviewBarItem18.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem18.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem18.Enabled = False
        Me.PrintPreviewBarItem18.Id = 18
        Me.PrintPreviewBarItem18.Name = "PrintPreviewBarItem18"
        '
        '
        '
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Next Page (PageDown)"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Navigate to the next page of the document."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.PrintPreviewBarItem18.SuperTip = SuperToolTip16
        '
        'PrintPreviewBarItem19
        '
        Me.PrintPreviewBarItem19.Caption = "Last  Page "
        Me.PrintPreviewBarItem19.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem19.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem19.Enabled = False
        Me.PrintPreviewBarItem19.Id = 19
        Me.PrintPreviewBarItem19.Name = "PrintPreviewBarItem19"
        '
        '
        '
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Last Page (Ctrl+End)"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Navigate to the last page of the document."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.PrintPreviewBarItem19.SuperTip = SuperToolTip17
        '
        'PrintPreviewBarItem20
        '
        Me.PrintPreviewBarItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem20.Caption = "Many Pages"
        Me.PrintPreviewBarItem20.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem20.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem20.Enabled = False
        Me.PrintPreviewBarItem20.Id = 20
        Me.PrintPreviewBarItem20.Name = "PrintPreviewBarItem20"
        '
        '
        '
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem18.Text = "View Many Pages"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Choose the page layout to arrange the document pages in preview."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.MaxWidth = 210
        Me.PrintPreviewBarItem20.SuperTip = SuperToolTip18
        '
        'PrintPreviewBarItem21
        '
        Me.PrintPreviewBarItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem21.Caption = "Page Color"
        Me.PrintPreviewBarItem21.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem21.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem21.Enabled = False
        Me.PrintPreviewBarItem21.Id = 21
        Me.PrintPreviewBarItem21.Name = "PrintPreviewBarItem21"
        '
        '
        '
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem19.Text = "Background Color"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Choose a color for the background of the document pages."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.MaxWidth = 210
        Me.PrintPreviewBarItem21.SuperTip = SuperToolTip19
        '
        'PrintPreviewBarItem22
        '
        Me.PrintPreviewBarItem22.Caption = "Watermark"
        Me.PrintPreviewBarItem22.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem22.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem22.Enabled = False
        Me.PrintPreviewBarItem22.Id = 22
        Me.PrintPreviewBarItem22.Name = "PrintPreviewBarItem22"
        '
        '
        '
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem20.Text = "Watermark"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Insert ghosted text or image behind the content of a page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is often used to indic" &
    "ate that a document is to be treated specially."
        SuperToolTip20.Items.Add(ToolTipTitleItem20)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.MaxWidth = 210
        Me.PrintPreviewBarItem22.SuperTip = SuperToolTip20
        '
        'mnu_Close
        '
        Me.mnu_Close.Caption = "Close"
        Me.mnu_Close.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_Close.Id = 25
        Me.mnu_Close.ImageOptions.Image = CType(resources.GetObject("mnu_Close.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_Close.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Close.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_Close.LargeWidth = 50
        Me.mnu_Close.Name = "mnu_Close"
        '
        '
        '
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem21.Text = "Close Print Preview"
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Close Print Preview of the document."
        SuperToolTip21.Items.Add(ToolTipTitleItem21)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.MaxWidth = 210
        Me.mnu_Close.SuperTip = SuperToolTip21
        '
        'PrintPreviewBarItem26
        '
        Me.PrintPreviewBarItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem26.Caption = "Orientation"
        Me.PrintPreviewBarItem26.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem26.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem26.Enabled = False
        Me.PrintPreviewBarItem26.Id = 26
        Me.PrintPreviewBarItem26.Name = "PrintPreviewBarItem26"
        '
        '
        '
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem22.Text = "Page Orientation"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Switch the pages between portrait and landscape layouts."
        SuperToolTip22.Items.Add(ToolTipTitleItem22)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.MaxWidth = 210
        Me.PrintPreviewBarItem26.SuperTip = SuperToolTip22
        '
        'PrintPreviewBarItem27
        '
        Me.PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem27.Caption = "Size"
        Me.PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        Me.PrintPreviewBarItem27.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem27.Enabled = False
        Me.PrintPreviewBarItem27.Id = 27
        Me.PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        '
        '
        '
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem23.Text = "Page Size"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Choose the paper size of the document."
        SuperToolTip23.Items.Add(ToolTipTitleItem23)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.MaxWidth = 210
        Me.PrintPreviewBarItem27.SuperTip = SuperToolTip23
        '
        'PrintPreviewBarItem28
        '
        Me.PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem28.Caption = "Margins"
        Me.PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem28.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem28.Enabled = False
        Me.PrintPreviewBarItem28.Id = 28
        Me.PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        '
        '
        '
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem24.Text = "Page Margins"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Select the margin sizes for the entire document." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To apply specific margin sizes" &
    " to the document, click Custom Margins."
        SuperToolTip24.Items.Add(ToolTipTitleItem24)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.MaxWidth = 210
        Me.PrintPreviewBarItem28.SuperTip = SuperToolTip24
        '
        'PrintPreviewBarItem29
        '
        Me.PrintPreviewBarItem29.Caption = "PDF File"
        Me.PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem29.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem29.Enabled = False
        Me.PrintPreviewBarItem29.Id = 29
        Me.PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        '
        '
        '
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem25.Text = "E-Mail As PDF"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip25.Items.Add(ToolTipTitleItem25)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem29.SuperTip = SuperToolTip25
        '
        'PrintPreviewBarItem30
        '
        Me.PrintPreviewBarItem30.Caption = "Text File"
        Me.PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem30.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem30.Description = "Plain Text"
        Me.PrintPreviewBarItem30.Enabled = False
        Me.PrintPreviewBarItem30.Id = 30
        Me.PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub

End Class
