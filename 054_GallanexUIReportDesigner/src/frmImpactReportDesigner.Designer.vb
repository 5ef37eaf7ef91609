Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraReports.UserDesigner

Partial Class frmImpactReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpactReportDesigner))
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem46 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip47 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip48 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip49 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem50 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem51 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem52 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip53 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem53 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip54 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem54 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip55 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem55 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.XrDesignRibbonController1 = New DevExpress.XtraReports.UserDesigner.XRDesignRibbonController
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl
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
        Me.CommandBarItem52 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.CommandBarItem53 = New DevExpress.XtraReports.UserDesigner.CommandBarItem
        Me.PrintPreviewBarItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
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
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonGroup1 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup2 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup3 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup4 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup5 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup6 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonGroup7 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup8 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonGroup9 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonGroup10 = New DevExpress.XtraBars.BarButtonGroup
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_CreateReportACT = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonGroup11 = New DevExpress.XtraBars.BarButtonGroup
        Me.mnu_Logon = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_LogOff = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonGroup12 = New DevExpress.XtraBars.BarButtonGroup
        Me.mnu_SQLWizard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ImportReports = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ExportReports = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ModifyReportACT = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_DeleteReportACT = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_DuplicateReportACT = New DevExpress.XtraBars.BarButtonItem
        Me.RibbonGalleryBarItem1 = New DevExpress.XtraBars.RibbonGalleryBarItem
        Me.ribbonGallerySkins = New DevExpress.XtraBars.RibbonGalleryBarItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemAbout = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_AttributesReportACT = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_RefreshReports = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Exit = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_NewReport = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_NewDashboard = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_runReport = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_About = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_DownloadReports = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemBUYNOW = New DevExpress.XtraBars.BarButtonItem
        Me.RibbonPageReports = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroupDB = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroupReports = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroupImport = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroupSQQL = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageBUYNOW = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RecentlyUsedItemsComboBox1 = New DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox
        Me.DesignRepositoryItemComboBox1 = New DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox
        Me.GridExReports = New Janus.Windows.GridEX.GridEX
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommand2 = New Janus.Windows.UI.CommandBars.UICommand("mng_DeleteReport...")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mng_ReportWizard1 = New Janus.Windows.UI.CommandBars.UICommand("mng_ReportWizard")
        Me.UiCommand1 = New Janus.Windows.UI.CommandBars.UICommand("mng_DuplicateReport...")
        Me.UiCommand3 = New Janus.Windows.UI.CommandBars.UICommand("mng_ReportAttributes...")
        Me.mng_ModifyReport1 = New Janus.Windows.UI.CommandBars.UICommand("mng_ModifyReport")
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.Bar4 = New DevExpress.XtraBars.Bar
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.bar1 = New DevExpress.XtraBars.Bar
        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XrDesignRibbonController1
        '
        Me.XrDesignRibbonController1.RibbonControl = Me.RibbonControl1
        Me.XrDesignRibbonController1.RibbonStatusBar = Nothing
        Me.XrDesignRibbonController1.XRDesignDockManager = Nothing
        Me.XrDesignRibbonController1.XRDesignPanel = Nothing
        '
        'RibbonControl1
        '
        ToolTipTitleItem1.Text = "Impact Report Designer"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "A reporitn tool for ACT!"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.RibbonControl1.ApplicationButtonSuperTip = SuperToolTip1
        Me.RibbonControl1.ApplicationButtonText = Nothing
        Me.RibbonControl1.ApplicationCaption = "Impact Report Designer"
        Me.RibbonControl1.ApplicationIcon = CType(resources.GetObject("RibbonControl1.ApplicationIcon"), System.Drawing.Bitmap)
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.ExpandCollapseItem.Name = ""
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.CommandBarItem1, Me.CommandBarItem2, Me.CommandBarItem3, Me.CommandBarItem4, Me.CommandBarItem5, Me.CommandBarItem6, Me.CommandBarItem7, Me.CommandBarItem8, Me.CommandBarItem9, Me.CommandBarItem10, Me.CommandBarItem11, Me.CommandBarItem12, Me.CommandBarItem15, Me.CommandBarItem16, Me.CommandBarItem17, Me.CommandBarItem18, Me.CommandBarItem19, Me.CommandBarItem20, Me.CommandBarItem21, Me.CommandBarItem22, Me.CommandBarItem23, Me.CommandBarItem24, Me.CommandBarItem25, Me.CommandBarItem26, Me.CommandColorBarItem1, Me.CommandColorBarItem2, Me.CommandBarItem27, Me.CommandBarItem28, Me.CommandBarItem29, Me.CommandBarItem30, Me.CommandBarItem35, Me.CommandBarItem36, Me.CommandBarItem37, Me.CommandBarItem38, Me.CommandBarItem52, Me.CommandBarItem53, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem29, Me.PrintPreviewBarItem30, Me.PrintPreviewBarItem31, Me.PrintPreviewBarItem32, Me.PrintPreviewBarItem33, Me.PrintPreviewBarItem34, Me.PrintPreviewBarItem35, Me.PrintPreviewBarItem36, Me.PrintPreviewBarItem37, Me.PrintPreviewBarItem38, Me.PrintPreviewBarItem39, Me.PrintPreviewBarItem40, Me.PrintPreviewBarItem41, Me.PrintPreviewBarItem42, Me.PrintPreviewBarItem43, Me.PrintPreviewBarItem44, Me.PrintPreviewBarItem45, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.ProgressBarEditItem1, Me.PrintPreviewBarItem48, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.ZoomTrackBarEditItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonGroup1, Me.BarButtonGroup2, Me.BarButtonGroup3, Me.BarButtonGroup4, Me.BarButtonGroup5, Me.BarButtonGroup6, Me.BarButtonItem7, Me.BarButtonItem8, Me.BarButtonItem9, Me.BarButtonGroup7, Me.BarButtonGroup8, Me.BarButtonGroup9, Me.BarButtonItem10, Me.BarButtonGroup10, Me.BarButtonItem11, Me.BarButtonItem12, Me.mnu_CreateReportACT, Me.BarButtonItem13, Me.BarButtonGroup11, Me.mnu_Logon, Me.mnu_LogOff, Me.BarButtonGroup12, Me.mnu_SQLWizard, Me.mnu_ImportReports, Me.mnu_ExportReports, Me.mnu_ModifyReportACT, Me.mnu_DeleteReportACT, Me.mnu_DuplicateReportACT, Me.RibbonGalleryBarItem1, Me.ribbonGallerySkins, Me.BarSubItem1, Me.BarButtonItem14, Me.BarButtonItemAbout, Me.mnu_AttributesReportACT, Me.mnu_RefreshReports, Me.mnu_Exit, Me.mnu_NewReport, Me.mnu_NewDashboard, Me.mnu_runReport, Me.mnu_About, Me.mnu_DownloadReports, Me.BarButtonItemBUYNOW})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 190
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageReports})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RecentlyUsedItemsComboBox1, Me.DesignRepositoryItemComboBox1, Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1})
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl1.SelectedPage = Me.RibbonPageReports
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1159, 147)
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.TransparentEditors = True
        '
        'CommandBarItem1
        '
        Me.CommandBarItem1.Caption = "Align to Grid"
        Me.CommandBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignToGrid
        Me.CommandBarItem1.Enabled = False
        Me.CommandBarItem1.Glyph = CType(resources.GetObject("CommandBarItem1.Glyph"), System.Drawing.Image)
        Me.CommandBarItem1.Id = 1
        Me.CommandBarItem1.Name = "CommandBarItem1"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Align to Grid"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Align the positions of the selected controls to the grid."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.CommandBarItem1.SuperTip = SuperToolTip2
        '
        'CommandBarItem2
        '
        Me.CommandBarItem2.Caption = "Align Lefts"
        Me.CommandBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignLefts
        Me.CommandBarItem2.Enabled = False
        Me.CommandBarItem2.Glyph = CType(resources.GetObject("CommandBarItem2.Glyph"), System.Drawing.Image)
        Me.CommandBarItem2.Id = 2
        Me.CommandBarItem2.Name = "CommandBarItem2"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "Align Lefts"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Left align the selected controls."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.CommandBarItem2.SuperTip = SuperToolTip3
        '
        'CommandBarItem3
        '
        Me.CommandBarItem3.Caption = "Align Centers"
        Me.CommandBarItem3.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignCenters
        Me.CommandBarItem3.Enabled = False
        Me.CommandBarItem3.Glyph = CType(resources.GetObject("CommandBarItem3.Glyph"), System.Drawing.Image)
        Me.CommandBarItem3.Id = 3
        Me.CommandBarItem3.Name = "CommandBarItem3"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "Align Centers"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Align the centers of the selected controls vertically."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.CommandBarItem3.SuperTip = SuperToolTip4
        '
        'CommandBarItem4
        '
        Me.CommandBarItem4.Caption = "Align Rights"
        Me.CommandBarItem4.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignRights
        Me.CommandBarItem4.Enabled = False
        Me.CommandBarItem4.Glyph = CType(resources.GetObject("CommandBarItem4.Glyph"), System.Drawing.Image)
        Me.CommandBarItem4.Id = 4
        Me.CommandBarItem4.Name = "CommandBarItem4"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "Align Rights"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Right align the selected controls."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.CommandBarItem4.SuperTip = SuperToolTip5
        '
        'CommandBarItem5
        '
        Me.CommandBarItem5.Caption = "Align Tops"
        Me.CommandBarItem5.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTops
        Me.CommandBarItem5.Enabled = False
        Me.CommandBarItem5.Glyph = CType(resources.GetObject("CommandBarItem5.Glyph"), System.Drawing.Image)
        Me.CommandBarItem5.Id = 5
        Me.CommandBarItem5.Name = "CommandBarItem5"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "Align Tops"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Align the tops of the selected controls."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.CommandBarItem5.SuperTip = SuperToolTip6
        '
        'CommandBarItem6
        '
        Me.CommandBarItem6.Caption = "Align Middles"
        Me.CommandBarItem6.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignMiddles
        Me.CommandBarItem6.Enabled = False
        Me.CommandBarItem6.Glyph = CType(resources.GetObject("CommandBarItem6.Glyph"), System.Drawing.Image)
        Me.CommandBarItem6.Id = 6
        Me.CommandBarItem6.Name = "CommandBarItem6"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Align Middles"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Align the centers of the selected controls horizontally."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.CommandBarItem6.SuperTip = SuperToolTip7
        '
        'CommandBarItem7
        '
        Me.CommandBarItem7.Caption = "Align Bottoms"
        Me.CommandBarItem7.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignBottoms
        Me.CommandBarItem7.Enabled = False
        Me.CommandBarItem7.Glyph = CType(resources.GetObject("CommandBarItem7.Glyph"), System.Drawing.Image)
        Me.CommandBarItem7.Id = 7
        Me.CommandBarItem7.Name = "CommandBarItem7"
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Align Bottoms"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Align the bottoms of the selected controls."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.CommandBarItem7.SuperTip = SuperToolTip8
        '
        'CommandBarItem8
        '
        Me.CommandBarItem8.Caption = "Make Same Width"
        Me.CommandBarItem8.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MakeSameWidth
        Me.CommandBarItem8.Enabled = False
        Me.CommandBarItem8.Glyph = CType(resources.GetObject("CommandBarItem8.Glyph"), System.Drawing.Image)
        Me.CommandBarItem8.Id = 8
        Me.CommandBarItem8.Name = "CommandBarItem8"
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Make Same Width"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Make the selected controls have the same width."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.CommandBarItem8.SuperTip = SuperToolTip9
        '
        'CommandBarItem9
        '
        Me.CommandBarItem9.Caption = "Size to Grid"
        Me.CommandBarItem9.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToGrid
        Me.CommandBarItem9.Enabled = False
        Me.CommandBarItem9.Glyph = CType(resources.GetObject("CommandBarItem9.Glyph"), System.Drawing.Image)
        Me.CommandBarItem9.Id = 9
        Me.CommandBarItem9.Name = "CommandBarItem9"
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Size to Grid"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Size the selected controls to the grid."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.CommandBarItem9.SuperTip = SuperToolTip10
        '
        'CommandBarItem10
        '
        Me.CommandBarItem10.Caption = "Make Same Height"
        Me.CommandBarItem10.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MakeSameHeight
        Me.CommandBarItem10.Enabled = False
        Me.CommandBarItem10.Glyph = CType(resources.GetObject("CommandBarItem10.Glyph"), System.Drawing.Image)
        Me.CommandBarItem10.Id = 10
        Me.CommandBarItem10.Name = "CommandBarItem10"
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Make Same Height"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Make the selected controls have the same height."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.CommandBarItem10.SuperTip = SuperToolTip11
        '
        'CommandBarItem11
        '
        Me.CommandBarItem11.Caption = "Make Same Size"
        Me.CommandBarItem11.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MakeSameSize
        Me.CommandBarItem11.Enabled = False
        Me.CommandBarItem11.Glyph = CType(resources.GetObject("CommandBarItem11.Glyph"), System.Drawing.Image)
        Me.CommandBarItem11.Id = 11
        Me.CommandBarItem11.Name = "CommandBarItem11"
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Make Same Size"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Make the selected controls have the same size."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.CommandBarItem11.SuperTip = SuperToolTip12
        '
        'CommandBarItem12
        '
        Me.CommandBarItem12.Caption = "Make Horizontal Spacing Equal"
        Me.CommandBarItem12.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceMakeEqual
        Me.CommandBarItem12.Enabled = False
        Me.CommandBarItem12.Glyph = CType(resources.GetObject("CommandBarItem12.Glyph"), System.Drawing.Image)
        Me.CommandBarItem12.Id = 12
        Me.CommandBarItem12.Name = "CommandBarItem12"
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Make Horizontal Spacing Equal"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Make the horizontal spacing between the selected controls equal."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.CommandBarItem12.SuperTip = SuperToolTip13
        '
        'CommandBarItem15
        '
        Me.CommandBarItem15.Caption = "Remove Horizontal Spacing"
        Me.CommandBarItem15.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceConcatenate
        Me.CommandBarItem15.Enabled = False
        Me.CommandBarItem15.Glyph = CType(resources.GetObject("CommandBarItem15.Glyph"), System.Drawing.Image)
        Me.CommandBarItem15.Id = 15
        Me.CommandBarItem15.Name = "CommandBarItem15"
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "Remove Horizontal Spacing"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Remove the horizontal spacing between the selected controls."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.CommandBarItem15.SuperTip = SuperToolTip14
        '
        'CommandBarItem16
        '
        Me.CommandBarItem16.Caption = "Make Vertical Spacing Equal"
        Me.CommandBarItem16.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceMakeEqual
        Me.CommandBarItem16.Enabled = False
        Me.CommandBarItem16.Glyph = CType(resources.GetObject("CommandBarItem16.Glyph"), System.Drawing.Image)
        Me.CommandBarItem16.Id = 16
        Me.CommandBarItem16.Name = "CommandBarItem16"
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Make Vertical Spacing Equal"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Make the vertical spacing between the selected controls equal."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.CommandBarItem16.SuperTip = SuperToolTip15
        '
        'CommandBarItem17
        '
        Me.CommandBarItem17.Caption = "Increase Vertical Spacing"
        Me.CommandBarItem17.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceIncrease
        Me.CommandBarItem17.Enabled = False
        Me.CommandBarItem17.Glyph = CType(resources.GetObject("CommandBarItem17.Glyph"), System.Drawing.Image)
        Me.CommandBarItem17.Id = 17
        Me.CommandBarItem17.Name = "CommandBarItem17"
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Increase Vertical Spacing"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Increase the vertical spacing between the selected controls."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.CommandBarItem17.SuperTip = SuperToolTip16
        '
        'CommandBarItem18
        '
        Me.CommandBarItem18.Caption = "Decrease Vertical Spacing"
        Me.CommandBarItem18.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceDecrease
        Me.CommandBarItem18.Enabled = False
        Me.CommandBarItem18.Glyph = CType(resources.GetObject("CommandBarItem18.Glyph"), System.Drawing.Image)
        Me.CommandBarItem18.Id = 18
        Me.CommandBarItem18.Name = "CommandBarItem18"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Decrease Vertical Spacing"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Decrease the vertical spacing between the selected controls."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.CommandBarItem18.SuperTip = SuperToolTip17
        '
        'CommandBarItem19
        '
        Me.CommandBarItem19.Caption = "Remove Vertical Spacing"
        Me.CommandBarItem19.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceConcatenate
        Me.CommandBarItem19.Enabled = False
        Me.CommandBarItem19.Glyph = CType(resources.GetObject("CommandBarItem19.Glyph"), System.Drawing.Image)
        Me.CommandBarItem19.Id = 19
        Me.CommandBarItem19.Name = "CommandBarItem19"
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem18.Text = "Remove Vertical Spacing"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Remove the vertical spacing between the selected controls."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.MaxWidth = 210
        Me.CommandBarItem19.SuperTip = SuperToolTip18
        '
        'CommandBarItem20
        '
        Me.CommandBarItem20.Caption = "Center Horizontally"
        Me.CommandBarItem20.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterHorizontally
        Me.CommandBarItem20.Enabled = False
        Me.CommandBarItem20.Glyph = CType(resources.GetObject("CommandBarItem20.Glyph"), System.Drawing.Image)
        Me.CommandBarItem20.Id = 20
        Me.CommandBarItem20.Name = "CommandBarItem20"
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem19.Text = "Center Horizontally"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Horizontally center the selected controls within a band."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.MaxWidth = 210
        Me.CommandBarItem20.SuperTip = SuperToolTip19
        '
        'CommandBarItem21
        '
        Me.CommandBarItem21.Caption = "Center Vetically"
        Me.CommandBarItem21.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterVertically
        Me.CommandBarItem21.Enabled = False
        Me.CommandBarItem21.Glyph = CType(resources.GetObject("CommandBarItem21.Glyph"), System.Drawing.Image)
        Me.CommandBarItem21.Id = 21
        Me.CommandBarItem21.Name = "CommandBarItem21"
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem20.Text = "Center Vetically"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Vertically center the selected controls within a band."
        SuperToolTip20.Items.Add(ToolTipTitleItem20)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.MaxWidth = 210
        Me.CommandBarItem21.SuperTip = SuperToolTip20
        '
        'CommandBarItem22
        '
        Me.CommandBarItem22.Caption = "Bring to Front"
        Me.CommandBarItem22.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BringToFront
        Me.CommandBarItem22.Enabled = False
        Me.CommandBarItem22.Glyph = CType(resources.GetObject("CommandBarItem22.Glyph"), System.Drawing.Image)
        Me.CommandBarItem22.Id = 22
        Me.CommandBarItem22.Name = "CommandBarItem22"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem21.Text = "Bring to Front"
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Bring the selected controls to the front."
        SuperToolTip21.Items.Add(ToolTipTitleItem21)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.MaxWidth = 210
        Me.CommandBarItem22.SuperTip = SuperToolTip21
        '
        'CommandBarItem23
        '
        Me.CommandBarItem23.Caption = "Send to Back"
        Me.CommandBarItem23.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SendToBack
        Me.CommandBarItem23.Enabled = False
        Me.CommandBarItem23.Glyph = CType(resources.GetObject("CommandBarItem23.Glyph"), System.Drawing.Image)
        Me.CommandBarItem23.Id = 23
        Me.CommandBarItem23.Name = "CommandBarItem23"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem22.Text = "Send to Back"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Move the selected controls to the back."
        SuperToolTip22.Items.Add(ToolTipTitleItem22)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.MaxWidth = 210
        Me.CommandBarItem23.SuperTip = SuperToolTip22
        '
        'CommandBarItem24
        '
        Me.CommandBarItem24.Caption = "Bold"
        Me.CommandBarItem24.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontBold
        Me.CommandBarItem24.Enabled = False
        Me.CommandBarItem24.Glyph = CType(resources.GetObject("CommandBarItem24.Glyph"), System.Drawing.Image)
        Me.CommandBarItem24.Id = 24
        Me.CommandBarItem24.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.CommandBarItem24.Name = "CommandBarItem24"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem23.Text = "Bold (Ctrl+B)"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Make the selected text bold."
        SuperToolTip23.Items.Add(ToolTipTitleItem23)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.MaxWidth = 210
        Me.CommandBarItem24.SuperTip = SuperToolTip23
        '
        'CommandBarItem25
        '
        Me.CommandBarItem25.Caption = "Italic"
        Me.CommandBarItem25.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontItalic
        Me.CommandBarItem25.Enabled = False
        Me.CommandBarItem25.Glyph = CType(resources.GetObject("CommandBarItem25.Glyph"), System.Drawing.Image)
        Me.CommandBarItem25.Id = 25
        Me.CommandBarItem25.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        Me.CommandBarItem25.Name = "CommandBarItem25"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem24.Text = "Italic (Ctrl+I)"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Italicize the text."
        SuperToolTip24.Items.Add(ToolTipTitleItem24)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.MaxWidth = 210
        Me.CommandBarItem25.SuperTip = SuperToolTip24
        '
        'CommandBarItem26
        '
        Me.CommandBarItem26.Caption = "Underline"
        Me.CommandBarItem26.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontUnderline
        Me.CommandBarItem26.Enabled = False
        Me.CommandBarItem26.Glyph = CType(resources.GetObject("CommandBarItem26.Glyph"), System.Drawing.Image)
        Me.CommandBarItem26.Id = 26
        Me.CommandBarItem26.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.CommandBarItem26.Name = "CommandBarItem26"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem25.Text = "Underline (Ctrl+U)"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Underline the selected text."
        SuperToolTip25.Items.Add(ToolTipTitleItem25)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.MaxWidth = 210
        Me.CommandBarItem26.SuperTip = SuperToolTip25
        '
        'CommandColorBarItem1
        '
        Me.CommandColorBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.CommandColorBarItem1.Caption = "Foreground Color"
        Me.CommandColorBarItem1.CloseSubMenuOnClick = False
        Me.CommandColorBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ForeColor
        Me.CommandColorBarItem1.Enabled = False
        Me.CommandColorBarItem1.Glyph = CType(resources.GetObject("CommandColorBarItem1.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem1.Id = 27
        Me.CommandColorBarItem1.Name = "CommandColorBarItem1"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem26.Text = "Foreground Color"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Change the text foreground color."
        SuperToolTip26.Items.Add(ToolTipTitleItem26)
        SuperToolTip26.Items.Add(ToolTipItem26)
        SuperToolTip26.MaxWidth = 210
        Me.CommandColorBarItem1.SuperTip = SuperToolTip26
        '
        'CommandColorBarItem2
        '
        Me.CommandColorBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.CommandColorBarItem2.Caption = "Background Color"
        Me.CommandColorBarItem2.CloseSubMenuOnClick = False
        Me.CommandColorBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BackColor
        Me.CommandColorBarItem2.Enabled = False
        Me.CommandColorBarItem2.Glyph = CType(resources.GetObject("CommandColorBarItem2.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem2.Id = 28
        Me.CommandColorBarItem2.Name = "CommandColorBarItem2"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem27.Text = "Background Color"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Change the text background color."
        SuperToolTip27.Items.Add(ToolTipTitleItem27)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.MaxWidth = 210
        Me.CommandColorBarItem2.SuperTip = SuperToolTip27
        '
        'CommandBarItem27
        '
        Me.CommandBarItem27.Caption = "Align Text Left"
        Me.CommandBarItem27.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyLeft
        Me.CommandBarItem27.Enabled = False
        Me.CommandBarItem27.Glyph = CType(resources.GetObject("CommandBarItem27.Glyph"), System.Drawing.Image)
        Me.CommandBarItem27.Id = 29
        Me.CommandBarItem27.Name = "CommandBarItem27"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem28.Text = "Align Text Left"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Align text to the left."
        SuperToolTip28.Items.Add(ToolTipTitleItem28)
        SuperToolTip28.Items.Add(ToolTipItem28)
        SuperToolTip28.MaxWidth = 210
        Me.CommandBarItem27.SuperTip = SuperToolTip28
        '
        'CommandBarItem28
        '
        Me.CommandBarItem28.Caption = "Center Text"
        Me.CommandBarItem28.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyCenter
        Me.CommandBarItem28.Enabled = False
        Me.CommandBarItem28.Glyph = CType(resources.GetObject("CommandBarItem28.Glyph"), System.Drawing.Image)
        Me.CommandBarItem28.Id = 30
        Me.CommandBarItem28.Name = "CommandBarItem28"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem29.Text = "Center Text"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Center text."
        SuperToolTip29.Items.Add(ToolTipTitleItem29)
        SuperToolTip29.Items.Add(ToolTipItem29)
        SuperToolTip29.MaxWidth = 210
        Me.CommandBarItem28.SuperTip = SuperToolTip29
        '
        'CommandBarItem29
        '
        Me.CommandBarItem29.Caption = "Align Text Right"
        Me.CommandBarItem29.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyRight
        Me.CommandBarItem29.Enabled = False
        Me.CommandBarItem29.Glyph = CType(resources.GetObject("CommandBarItem29.Glyph"), System.Drawing.Image)
        Me.CommandBarItem29.Id = 31
        Me.CommandBarItem29.Name = "CommandBarItem29"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem30.Text = "Align Text Right"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Align text to the right."
        SuperToolTip30.Items.Add(ToolTipTitleItem30)
        SuperToolTip30.Items.Add(ToolTipItem30)
        SuperToolTip30.MaxWidth = 210
        Me.CommandBarItem29.SuperTip = SuperToolTip30
        '
        'CommandBarItem30
        '
        Me.CommandBarItem30.Caption = "Justify"
        Me.CommandBarItem30.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyJustify
        Me.CommandBarItem30.Enabled = False
        Me.CommandBarItem30.Glyph = CType(resources.GetObject("CommandBarItem30.Glyph"), System.Drawing.Image)
        Me.CommandBarItem30.Id = 32
        Me.CommandBarItem30.Name = "CommandBarItem30"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem31.Text = "Justify"
        ToolTipItem31.LeftIndent = 6
        ToolTipItem31.Text = "Align text to both the left and right sides, adding extra space between words as " & _
            "necessary."
        SuperToolTip31.Items.Add(ToolTipTitleItem31)
        SuperToolTip31.Items.Add(ToolTipItem31)
        SuperToolTip31.MaxWidth = 210
        Me.CommandBarItem30.SuperTip = SuperToolTip31
        '
        'CommandBarItem35
        '
        Me.CommandBarItem35.Caption = "New Report"
        Me.CommandBarItem35.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem35.Description = "Create a new blank report."
        Me.CommandBarItem35.Enabled = False
        Me.CommandBarItem35.Glyph = CType(resources.GetObject("CommandBarItem35.Glyph"), System.Drawing.Image)
        Me.CommandBarItem35.Id = 37
        Me.CommandBarItem35.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.CommandBarItem35.LargeGlyph = CType(resources.GetObject("CommandBarItem35.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem35.Name = "CommandBarItem35"
        SuperToolTip32.FixedTooltipWidth = True
        ToolTipTitleItem32.Text = "New Blank Report (Ctrl+N)"
        ToolTipItem32.LeftIndent = 6
        ToolTipItem32.Text = "Create a new blank report."
        SuperToolTip32.Items.Add(ToolTipTitleItem32)
        SuperToolTip32.Items.Add(ToolTipItem32)
        SuperToolTip32.MaxWidth = 210
        Me.CommandBarItem35.SuperTip = SuperToolTip32
        '
        'CommandBarItem36
        '
        Me.CommandBarItem36.Caption = "New Report via Wizard..."
        Me.CommandBarItem36.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReportWizard
        Me.CommandBarItem36.Description = "Launch the report wizard to create a new report."
        Me.CommandBarItem36.Enabled = False
        Me.CommandBarItem36.Glyph = CType(resources.GetObject("CommandBarItem36.Glyph"), System.Drawing.Image)
        Me.CommandBarItem36.Id = 38
        Me.CommandBarItem36.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        Me.CommandBarItem36.LargeGlyph = CType(resources.GetObject("CommandBarItem36.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem36.Name = "CommandBarItem36"
        SuperToolTip33.FixedTooltipWidth = True
        ToolTipTitleItem33.Text = "New Report via Wizard (Ctrl+W)"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Launch the report wizard to create a new report."
        SuperToolTip33.Items.Add(ToolTipTitleItem33)
        SuperToolTip33.Items.Add(ToolTipItem33)
        SuperToolTip33.MaxWidth = 210
        Me.CommandBarItem36.SuperTip = SuperToolTip33
        '
        'CommandBarItem37
        '
        Me.CommandBarItem37.Caption = "Save"
        Me.CommandBarItem37.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem37.Description = "Save the current report."
        Me.CommandBarItem37.Enabled = False
        Me.CommandBarItem37.Glyph = CType(resources.GetObject("CommandBarItem37.Glyph"), System.Drawing.Image)
        Me.CommandBarItem37.Id = 39
        Me.CommandBarItem37.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.CommandBarItem37.LargeGlyph = CType(resources.GetObject("CommandBarItem37.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem37.Name = "CommandBarItem37"
        SuperToolTip34.FixedTooltipWidth = True
        ToolTipTitleItem34.Text = "Save Report (Ctrl+S)"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Save the current report."
        SuperToolTip34.Items.Add(ToolTipTitleItem34)
        SuperToolTip34.Items.Add(ToolTipItem34)
        SuperToolTip34.MaxWidth = 210
        Me.CommandBarItem37.SuperTip = SuperToolTip34
        '
        'CommandBarItem38
        '
        Me.CommandBarItem38.Caption = "Save As..."
        Me.CommandBarItem38.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs
        Me.CommandBarItem38.Description = "Save the current report with a new name."
        Me.CommandBarItem38.Enabled = False
        Me.CommandBarItem38.Glyph = CType(resources.GetObject("CommandBarItem38.Glyph"), System.Drawing.Image)
        Me.CommandBarItem38.Id = 40
        Me.CommandBarItem38.LargeGlyph = CType(resources.GetObject("CommandBarItem38.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem38.Name = "CommandBarItem38"
        SuperToolTip35.FixedTooltipWidth = True
        ToolTipTitleItem35.Text = "Save Report As"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Save the current report with a new name."
        SuperToolTip35.Items.Add(ToolTipTitleItem35)
        SuperToolTip35.Items.Add(ToolTipItem35)
        SuperToolTip35.MaxWidth = 210
        Me.CommandBarItem38.SuperTip = SuperToolTip35
        '
        'CommandBarItem52
        '
        Me.CommandBarItem52.Caption = "Close Report"
        Me.CommandBarItem52.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Close
        Me.CommandBarItem52.Enabled = False
        Me.CommandBarItem52.Id = 58
        Me.CommandBarItem52.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.CommandBarItem52.Name = "CommandBarItem52"
        SuperToolTip36.FixedTooltipWidth = True
        ToolTipTitleItem36.Text = "Close (Ctrl+F4)"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Close the current report."
        SuperToolTip36.Items.Add(ToolTipTitleItem36)
        SuperToolTip36.Items.Add(ToolTipItem36)
        SuperToolTip36.MaxWidth = 210
        Me.CommandBarItem52.SuperTip = SuperToolTip36
        '
        'CommandBarItem53
        '
        Me.CommandBarItem53.Caption = "Exit"
        Me.CommandBarItem53.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Exit
        Me.CommandBarItem53.Enabled = False
        Me.CommandBarItem53.Glyph = CType(resources.GetObject("CommandBarItem53.Glyph"), System.Drawing.Image)
        Me.CommandBarItem53.Id = 59
        Me.CommandBarItem53.LargeGlyph = CType(resources.GetObject("CommandBarItem53.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem53.Name = "CommandBarItem53"
        SuperToolTip37.FixedTooltipWidth = True
        ToolTipTitleItem37.Text = "Exit"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Close the report designer."
        SuperToolTip37.Items.Add(ToolTipTitleItem37)
        SuperToolTip37.Items.Add(ToolTipItem37)
        SuperToolTip37.MaxWidth = 210
        Me.CommandBarItem53.SuperTip = SuperToolTip37
        '
        'PrintPreviewBarItem7
        '
        Me.PrintPreviewBarItem7.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem7.Enabled = False
        Me.PrintPreviewBarItem7.Id = 75
        Me.PrintPreviewBarItem7.Name = "PrintPreviewBarItem7"
        SuperToolTip38.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "Page Setup"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Show the Page Setup dialog."
        SuperToolTip38.Items.Add(ToolTipTitleItem38)
        SuperToolTip38.Items.Add(ToolTipItem38)
        SuperToolTip38.MaxWidth = 210
        Me.PrintPreviewBarItem7.SuperTip = SuperToolTip38
        '
        'PrintPreviewBarItem29
        '
        Me.PrintPreviewBarItem29.Caption = "PDF File"
        Me.PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem29.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem29.Enabled = False
        Me.PrintPreviewBarItem29.Glyph = CType(resources.GetObject("PrintPreviewBarItem29.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem29.Id = 97
        Me.PrintPreviewBarItem29.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem29.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        SuperToolTip39.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "E-Mail As PDF"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip39.Items.Add(ToolTipTitleItem39)
        SuperToolTip39.Items.Add(ToolTipItem39)
        SuperToolTip39.MaxWidth = 210
        Me.PrintPreviewBarItem29.SuperTip = SuperToolTip39
        '
        'PrintPreviewBarItem30
        '
        Me.PrintPreviewBarItem30.Caption = "Text File"
        Me.PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem30.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem30.Description = "Plain Text"
        Me.PrintPreviewBarItem30.Enabled = False
        Me.PrintPreviewBarItem30.Glyph = CType(resources.GetObject("PrintPreviewBarItem30.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem30.Id = 98
        Me.PrintPreviewBarItem30.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem30.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        SuperToolTip40.FixedTooltipWidth = True
        ToolTipTitleItem40.Text = "E-Mail As Text"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip40.Items.Add(ToolTipTitleItem40)
        SuperToolTip40.Items.Add(ToolTipItem40)
        SuperToolTip40.MaxWidth = 210
        Me.PrintPreviewBarItem30.SuperTip = SuperToolTip40
        '
        'PrintPreviewBarItem31
        '
        Me.PrintPreviewBarItem31.Caption = "CSV File"
        Me.PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem31.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem31.Enabled = False
        Me.PrintPreviewBarItem31.Glyph = CType(resources.GetObject("PrintPreviewBarItem31.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem31.Id = 99
        Me.PrintPreviewBarItem31.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem31.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        SuperToolTip41.FixedTooltipWidth = True
        ToolTipTitleItem41.Text = "E-Mail As CSV"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip41.Items.Add(ToolTipTitleItem41)
        SuperToolTip41.Items.Add(ToolTipItem41)
        SuperToolTip41.MaxWidth = 210
        Me.PrintPreviewBarItem31.SuperTip = SuperToolTip41
        '
        'PrintPreviewBarItem32
        '
        Me.PrintPreviewBarItem32.Caption = "MHT File"
        Me.PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem32.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem32.Description = "Single File Web Page"
        Me.PrintPreviewBarItem32.Enabled = False
        Me.PrintPreviewBarItem32.Glyph = CType(resources.GetObject("PrintPreviewBarItem32.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem32.Id = 100
        Me.PrintPreviewBarItem32.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem32.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        SuperToolTip42.FixedTooltipWidth = True
        ToolTipTitleItem42.Text = "E-Mail As MHT"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip42.Items.Add(ToolTipTitleItem42)
        SuperToolTip42.Items.Add(ToolTipItem42)
        SuperToolTip42.MaxWidth = 210
        Me.PrintPreviewBarItem32.SuperTip = SuperToolTip42
        '
        'PrintPreviewBarItem33
        '
        Me.PrintPreviewBarItem33.Caption = "XLS File"
        Me.PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem33.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem33.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem33.Enabled = False
        Me.PrintPreviewBarItem33.Glyph = CType(resources.GetObject("PrintPreviewBarItem33.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem33.Id = 101
        Me.PrintPreviewBarItem33.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem33.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        SuperToolTip43.FixedTooltipWidth = True
        ToolTipTitleItem43.Text = "E-Mail As XLS"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip43.Items.Add(ToolTipTitleItem43)
        SuperToolTip43.Items.Add(ToolTipItem43)
        SuperToolTip43.MaxWidth = 210
        Me.PrintPreviewBarItem33.SuperTip = SuperToolTip43
        '
        'PrintPreviewBarItem34
        '
        Me.PrintPreviewBarItem34.Caption = "XLSX File"
        Me.PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem34.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem34.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem34.Enabled = False
        Me.PrintPreviewBarItem34.Glyph = CType(resources.GetObject("PrintPreviewBarItem34.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem34.Id = 102
        Me.PrintPreviewBarItem34.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem34.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip44.FixedTooltipWidth = True
        ToolTipTitleItem44.Text = "E-Mail As XLSX"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip44.Items.Add(ToolTipTitleItem44)
        SuperToolTip44.Items.Add(ToolTipItem44)
        SuperToolTip44.MaxWidth = 210
        Me.PrintPreviewBarItem34.SuperTip = SuperToolTip44
        '
        'PrintPreviewBarItem35
        '
        Me.PrintPreviewBarItem35.Caption = "RTF File"
        Me.PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem35.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem35.Description = "Rich Text Format"
        Me.PrintPreviewBarItem35.Enabled = False
        Me.PrintPreviewBarItem35.Glyph = CType(resources.GetObject("PrintPreviewBarItem35.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem35.Id = 103
        Me.PrintPreviewBarItem35.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem35.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip45.FixedTooltipWidth = True
        ToolTipTitleItem45.Text = "E-Mail As RTF"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip45.Items.Add(ToolTipTitleItem45)
        SuperToolTip45.Items.Add(ToolTipItem45)
        SuperToolTip45.MaxWidth = 210
        Me.PrintPreviewBarItem35.SuperTip = SuperToolTip45
        '
        'PrintPreviewBarItem36
        '
        Me.PrintPreviewBarItem36.Caption = "Image File"
        Me.PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem36.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem36.Enabled = False
        Me.PrintPreviewBarItem36.Glyph = CType(resources.GetObject("PrintPreviewBarItem36.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem36.Id = 104
        Me.PrintPreviewBarItem36.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem36.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip46.FixedTooltipWidth = True
        ToolTipTitleItem46.Text = "E-Mail As Image"
        ToolTipItem46.LeftIndent = 6
        ToolTipItem46.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip46.Items.Add(ToolTipTitleItem46)
        SuperToolTip46.Items.Add(ToolTipItem46)
        SuperToolTip46.MaxWidth = 210
        Me.PrintPreviewBarItem36.SuperTip = SuperToolTip46
        '
        'PrintPreviewBarItem37
        '
        Me.PrintPreviewBarItem37.Caption = "PDF File"
        Me.PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem37.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem37.Enabled = False
        Me.PrintPreviewBarItem37.Glyph = CType(resources.GetObject("PrintPreviewBarItem37.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem37.Id = 105
        Me.PrintPreviewBarItem37.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem37.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip47.FixedTooltipWidth = True
        ToolTipTitleItem47.Text = "Export to PDF"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip47.Items.Add(ToolTipTitleItem47)
        SuperToolTip47.Items.Add(ToolTipItem47)
        SuperToolTip47.MaxWidth = 210
        Me.PrintPreviewBarItem37.SuperTip = SuperToolTip47
        '
        'PrintPreviewBarItem38
        '
        Me.PrintPreviewBarItem38.Caption = "HTML File"
        Me.PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem38.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem38.Description = "Web Page"
        Me.PrintPreviewBarItem38.Enabled = False
        Me.PrintPreviewBarItem38.Glyph = CType(resources.GetObject("PrintPreviewBarItem38.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem38.Id = 106
        Me.PrintPreviewBarItem38.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem38.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip48.FixedTooltipWidth = True
        ToolTipTitleItem48.Text = "Export to HTML"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip48.Items.Add(ToolTipTitleItem48)
        SuperToolTip48.Items.Add(ToolTipItem48)
        SuperToolTip48.MaxWidth = 210
        Me.PrintPreviewBarItem38.SuperTip = SuperToolTip48
        '
        'PrintPreviewBarItem39
        '
        Me.PrintPreviewBarItem39.Caption = "Text File"
        Me.PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem39.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem39.Description = "Plain Text"
        Me.PrintPreviewBarItem39.Enabled = False
        Me.PrintPreviewBarItem39.Glyph = CType(resources.GetObject("PrintPreviewBarItem39.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem39.Id = 107
        Me.PrintPreviewBarItem39.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem39.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip49.FixedTooltipWidth = True
        ToolTipTitleItem49.Text = "Export to Text"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip49.Items.Add(ToolTipTitleItem49)
        SuperToolTip49.Items.Add(ToolTipItem49)
        SuperToolTip49.MaxWidth = 210
        Me.PrintPreviewBarItem39.SuperTip = SuperToolTip49
        '
        'PrintPreviewBarItem40
        '
        Me.PrintPreviewBarItem40.Caption = "CSV File"
        Me.PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem40.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem40.Enabled = False
        Me.PrintPreviewBarItem40.Glyph = CType(resources.GetObject("PrintPreviewBarItem40.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem40.Id = 108
        Me.PrintPreviewBarItem40.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem40.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip50.FixedTooltipWidth = True
        ToolTipTitleItem50.Text = "Export to CSV"
        ToolTipItem50.LeftIndent = 6
        ToolTipItem50.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip50.Items.Add(ToolTipTitleItem50)
        SuperToolTip50.Items.Add(ToolTipItem50)
        SuperToolTip50.MaxWidth = 210
        Me.PrintPreviewBarItem40.SuperTip = SuperToolTip50
        '
        'PrintPreviewBarItem41
        '
        Me.PrintPreviewBarItem41.Caption = "MHT File"
        Me.PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem41.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem41.Description = "Single File Web Page"
        Me.PrintPreviewBarItem41.Enabled = False
        Me.PrintPreviewBarItem41.Glyph = CType(resources.GetObject("PrintPreviewBarItem41.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem41.Id = 109
        Me.PrintPreviewBarItem41.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem41.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip51.FixedTooltipWidth = True
        ToolTipTitleItem51.Text = "Export to MHT"
        ToolTipItem51.LeftIndent = 6
        ToolTipItem51.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip51.Items.Add(ToolTipTitleItem51)
        SuperToolTip51.Items.Add(ToolTipItem51)
        SuperToolTip51.MaxWidth = 210
        Me.PrintPreviewBarItem41.SuperTip = SuperToolTip51
        '
        'PrintPreviewBarItem42
        '
        Me.PrintPreviewBarItem42.Caption = "XLS File"
        Me.PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem42.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem42.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem42.Enabled = False
        Me.PrintPreviewBarItem42.Glyph = CType(resources.GetObject("PrintPreviewBarItem42.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem42.Id = 110
        Me.PrintPreviewBarItem42.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem42.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip52.FixedTooltipWidth = True
        ToolTipTitleItem52.Text = "Export to XLS"
        ToolTipItem52.LeftIndent = 6
        ToolTipItem52.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip52.Items.Add(ToolTipTitleItem52)
        SuperToolTip52.Items.Add(ToolTipItem52)
        SuperToolTip52.MaxWidth = 210
        Me.PrintPreviewBarItem42.SuperTip = SuperToolTip52
        '
        'PrintPreviewBarItem43
        '
        Me.PrintPreviewBarItem43.Caption = "XLSX File"
        Me.PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem43.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem43.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem43.Enabled = False
        Me.PrintPreviewBarItem43.Glyph = CType(resources.GetObject("PrintPreviewBarItem43.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem43.Id = 111
        Me.PrintPreviewBarItem43.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem43.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip53.FixedTooltipWidth = True
        ToolTipTitleItem53.Text = "Export to XLSX"
        ToolTipItem53.LeftIndent = 6
        ToolTipItem53.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip53.Items.Add(ToolTipTitleItem53)
        SuperToolTip53.Items.Add(ToolTipItem53)
        SuperToolTip53.MaxWidth = 210
        Me.PrintPreviewBarItem43.SuperTip = SuperToolTip53
        '
        'PrintPreviewBarItem44
        '
        Me.PrintPreviewBarItem44.Caption = "RTF File"
        Me.PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem44.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem44.Description = "Rich Text Format"
        Me.PrintPreviewBarItem44.Enabled = False
        Me.PrintPreviewBarItem44.Glyph = CType(resources.GetObject("PrintPreviewBarItem44.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem44.Id = 112
        Me.PrintPreviewBarItem44.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem44.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip54.FixedTooltipWidth = True
        ToolTipTitleItem54.Text = "Export to RTF"
        ToolTipItem54.LeftIndent = 6
        ToolTipItem54.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip54.Items.Add(ToolTipTitleItem54)
        SuperToolTip54.Items.Add(ToolTipItem54)
        SuperToolTip54.MaxWidth = 210
        Me.PrintPreviewBarItem44.SuperTip = SuperToolTip54
        '
        'PrintPreviewBarItem45
        '
        Me.PrintPreviewBarItem45.Caption = "Image File"
        Me.PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem45.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem45.Enabled = False
        Me.PrintPreviewBarItem45.Glyph = CType(resources.GetObject("PrintPreviewBarItem45.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem45.Id = 113
        Me.PrintPreviewBarItem45.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem45.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip55.FixedTooltipWidth = True
        ToolTipTitleItem55.Text = "Export to Image"
        ToolTipItem55.LeftIndent = 6
        ToolTipItem55.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip55.Items.Add(ToolTipTitleItem55)
        SuperToolTip55.Items.Add(ToolTipItem55)
        SuperToolTip55.MaxWidth = 210
        Me.PrintPreviewBarItem45.SuperTip = SuperToolTip55
        '
        'PrintPreviewStaticItem1
        '
        Me.PrintPreviewStaticItem1.Caption = "Nothing"
        Me.PrintPreviewStaticItem1.Id = 116
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Id = 117
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'ProgressBarEditItem1
        '
        Me.ProgressBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem1.EditHeight = 12
        Me.ProgressBarEditItem1.Id = 118
        Me.ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        Me.ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem1.Width = 150
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.UseParentBackground = True
        '
        'PrintPreviewBarItem48
        '
        Me.PrintPreviewBarItem48.Caption = "Stop"
        Me.PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem48.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem48.Enabled = False
        Me.PrintPreviewBarItem48.Hint = "Stop"
        Me.PrintPreviewBarItem48.Id = 119
        Me.PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        Me.PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 120
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'PrintPreviewStaticItem2
        '
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.PrintPreviewStaticItem2.Caption = "100%"
        Me.PrintPreviewStaticItem2.Id = 121
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        '
        'ZoomTrackBarEditItem1
        '
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 122
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        Me.ZoomTrackBarEditItem1.Width = 140
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 123
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 124
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 125
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Id = 126
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 127
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonGroup1
        '
        Me.BarButtonGroup1.Caption = "BarButtonGroup1"
        Me.BarButtonGroup1.Id = 128
        Me.BarButtonGroup1.Name = "BarButtonGroup1"
        '
        'BarButtonGroup2
        '
        Me.BarButtonGroup2.Caption = "BarButtonGroup2"
        Me.BarButtonGroup2.Id = 129
        Me.BarButtonGroup2.Name = "BarButtonGroup2"
        '
        'BarButtonGroup3
        '
        Me.BarButtonGroup3.Caption = "BarButtonGroup3"
        Me.BarButtonGroup3.Id = 130
        Me.BarButtonGroup3.Name = "BarButtonGroup3"
        '
        'BarButtonGroup4
        '
        Me.BarButtonGroup4.Caption = "BarButtonGroup4"
        Me.BarButtonGroup4.Id = 131
        Me.BarButtonGroup4.Name = "BarButtonGroup4"
        '
        'BarButtonGroup5
        '
        Me.BarButtonGroup5.Caption = "BarButtonGroup5"
        Me.BarButtonGroup5.Id = 132
        Me.BarButtonGroup5.Name = "BarButtonGroup5"
        '
        'BarButtonGroup6
        '
        Me.BarButtonGroup6.Caption = "BarButtonGroup6"
        Me.BarButtonGroup6.Id = 133
        Me.BarButtonGroup6.Name = "BarButtonGroup6"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "BarButtonItem7"
        Me.BarButtonItem7.Id = 134
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "BarButtonItem8"
        Me.BarButtonItem8.Id = 135
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "BarButtonItem9"
        Me.BarButtonItem9.Id = 136
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonGroup7
        '
        Me.BarButtonGroup7.Caption = "BarButtonGroup7"
        Me.BarButtonGroup7.Id = 137
        Me.BarButtonGroup7.Name = "BarButtonGroup7"
        '
        'BarButtonGroup8
        '
        Me.BarButtonGroup8.Caption = "BarButtonGroup8"
        Me.BarButtonGroup8.Id = 138
        Me.BarButtonGroup8.Name = "BarButtonGroup8"
        '
        'BarButtonGroup9
        '
        Me.BarButtonGroup9.Caption = "BarButtonGroup9"
        Me.BarButtonGroup9.Id = 139
        Me.BarButtonGroup9.Name = "BarButtonGroup9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "BarButtonItem10"
        Me.BarButtonItem10.Id = 140
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonGroup10
        '
        Me.BarButtonGroup10.Caption = "BarButtonGroup10"
        Me.BarButtonGroup10.Id = 141
        Me.BarButtonGroup10.Name = "BarButtonGroup10"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "BarButtonItem11"
        Me.BarButtonItem11.Id = 142
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "BarButtonItem12"
        Me.BarButtonItem12.Id = 143
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'mnu_CreateReportACT
        '
        Me.mnu_CreateReportACT.Caption = "Wizard"
        Me.mnu_CreateReportACT.Enabled = False
        Me.mnu_CreateReportACT.Glyph = CType(resources.GetObject("mnu_CreateReportACT.Glyph"), System.Drawing.Image)
        Me.mnu_CreateReportACT.Id = 144
        Me.mnu_CreateReportACT.LargeGlyph = CType(resources.GetObject("mnu_CreateReportACT.LargeGlyph"), System.Drawing.Image)
        Me.mnu_CreateReportACT.LargeWidth = 50
        Me.mnu_CreateReportACT.Name = "mnu_CreateReportACT"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "BarButtonItem13"
        Me.BarButtonItem13.Id = 145
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarButtonGroup11
        '
        Me.BarButtonGroup11.Caption = "BarButtonGroup11"
        Me.BarButtonGroup11.Id = 146
        Me.BarButtonGroup11.Name = "BarButtonGroup11"
        '
        'mnu_Logon
        '
        Me.mnu_Logon.Caption = "LogOn"
        Me.mnu_Logon.Glyph = CType(resources.GetObject("mnu_Logon.Glyph"), System.Drawing.Image)
        Me.mnu_Logon.Id = 149
        Me.mnu_Logon.LargeGlyph = CType(resources.GetObject("mnu_Logon.LargeGlyph"), System.Drawing.Image)
        Me.mnu_Logon.Name = "mnu_Logon"
        '
        'mnu_LogOff
        '
        Me.mnu_LogOff.Caption = "Logoff"
        Me.mnu_LogOff.Enabled = False
        Me.mnu_LogOff.Glyph = CType(resources.GetObject("mnu_LogOff.Glyph"), System.Drawing.Image)
        Me.mnu_LogOff.Id = 150
        Me.mnu_LogOff.LargeGlyph = CType(resources.GetObject("mnu_LogOff.LargeGlyph"), System.Drawing.Image)
        Me.mnu_LogOff.Name = "mnu_LogOff"
        '
        'BarButtonGroup12
        '
        Me.BarButtonGroup12.Caption = "BarButtonGroup12"
        Me.BarButtonGroup12.Id = 151
        Me.BarButtonGroup12.Name = "BarButtonGroup12"
        '
        'mnu_SQLWizard
        '
        Me.mnu_SQLWizard.Caption = "SQL Wizard"
        Me.mnu_SQLWizard.Enabled = False
        Me.mnu_SQLWizard.Glyph = CType(resources.GetObject("mnu_SQLWizard.Glyph"), System.Drawing.Image)
        Me.mnu_SQLWizard.Id = 152
        Me.mnu_SQLWizard.LargeGlyph = CType(resources.GetObject("mnu_SQLWizard.LargeGlyph"), System.Drawing.Image)
        Me.mnu_SQLWizard.Name = "mnu_SQLWizard"
        '
        'mnu_ImportReports
        '
        Me.mnu_ImportReports.Caption = "Import"
        Me.mnu_ImportReports.Enabled = False
        Me.mnu_ImportReports.Glyph = CType(resources.GetObject("mnu_ImportReports.Glyph"), System.Drawing.Image)
        Me.mnu_ImportReports.Id = 157
        Me.mnu_ImportReports.LargeGlyph = CType(resources.GetObject("mnu_ImportReports.LargeGlyph"), System.Drawing.Image)
        Me.mnu_ImportReports.Name = "mnu_ImportReports"
        '
        'mnu_ExportReports
        '
        Me.mnu_ExportReports.Caption = "Export"
        Me.mnu_ExportReports.Enabled = False
        Me.mnu_ExportReports.Glyph = CType(resources.GetObject("mnu_ExportReports.Glyph"), System.Drawing.Image)
        Me.mnu_ExportReports.Id = 158
        Me.mnu_ExportReports.LargeGlyph = CType(resources.GetObject("mnu_ExportReports.LargeGlyph"), System.Drawing.Image)
        Me.mnu_ExportReports.Name = "mnu_ExportReports"
        '
        'mnu_ModifyReportACT
        '
        Me.mnu_ModifyReportACT.Caption = "Design"
        Me.mnu_ModifyReportACT.Enabled = False
        Me.mnu_ModifyReportACT.Glyph = XRDesignRibbonControllerResources.Modify_report
        Me.mnu_ModifyReportACT.Id = 159
        Me.mnu_ModifyReportACT.LargeGlyph = XRDesignRibbonControllerResources.Modify_report
        Me.mnu_ModifyReportACT.LargeWidth = 50
        Me.mnu_ModifyReportACT.Name = "mnu_ModifyReportACT"
        '
        'mnu_DeleteReportACT
        '
        Me.mnu_DeleteReportACT.Caption = "  Delete      "
        Me.mnu_DeleteReportACT.Enabled = False
        Me.mnu_DeleteReportACT.Glyph = CType(resources.GetObject("mnu_DeleteReportACT.Glyph"), System.Drawing.Image)
        Me.mnu_DeleteReportACT.Id = 160
        Me.mnu_DeleteReportACT.LargeGlyph = CType(resources.GetObject("mnu_DeleteReportACT.LargeGlyph"), System.Drawing.Image)
        Me.mnu_DeleteReportACT.Name = "mnu_DeleteReportACT"
        '
        'mnu_DuplicateReportACT
        '
        Me.mnu_DuplicateReportACT.Caption = "Duplicate"
        Me.mnu_DuplicateReportACT.Enabled = False
        Me.mnu_DuplicateReportACT.Glyph = CType(resources.GetObject("mnu_DuplicateReportACT.Glyph"), System.Drawing.Image)
        Me.mnu_DuplicateReportACT.Id = 161
        Me.mnu_DuplicateReportACT.LargeGlyph = CType(resources.GetObject("mnu_DuplicateReportACT.LargeGlyph"), System.Drawing.Image)
        Me.mnu_DuplicateReportACT.Name = "mnu_DuplicateReportACT"
        '
        'RibbonGalleryBarItem1
        '
        Me.RibbonGalleryBarItem1.Caption = "RibbonGalleryBarItem1"
        Me.RibbonGalleryBarItem1.Id = 170
        Me.RibbonGalleryBarItem1.Name = "RibbonGalleryBarItem1"
        '
        'ribbonGallerySkins
        '
        Me.ribbonGallerySkins.Caption = "Skins"
        Me.ribbonGallerySkins.Id = 171
        Me.ribbonGallerySkins.Name = "ribbonGallerySkins"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 172
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "About..."
        Me.BarButtonItem14.Id = 173
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarButtonItemAbout
        '
        Me.BarButtonItemAbout.Caption = "About Impact..."
        Me.BarButtonItemAbout.Id = 174
        Me.BarButtonItemAbout.Name = "BarButtonItemAbout"
        '
        'mnu_AttributesReportACT
        '
        Me.mnu_AttributesReportACT.Caption = "Attributes"
        Me.mnu_AttributesReportACT.Enabled = False
        Me.mnu_AttributesReportACT.Glyph = CType(resources.GetObject("mnu_AttributesReportACT.Glyph"), System.Drawing.Image)
        Me.mnu_AttributesReportACT.Id = 175
        Me.mnu_AttributesReportACT.LargeGlyph = CType(resources.GetObject("mnu_AttributesReportACT.LargeGlyph"), System.Drawing.Image)
        Me.mnu_AttributesReportACT.Name = "mnu_AttributesReportACT"
        '
        'mnu_RefreshReports
        '
        Me.mnu_RefreshReports.Caption = "Refresh"
        Me.mnu_RefreshReports.Enabled = False
        Me.mnu_RefreshReports.Glyph = CType(resources.GetObject("mnu_RefreshReports.Glyph"), System.Drawing.Image)
        Me.mnu_RefreshReports.Id = 176
        Me.mnu_RefreshReports.LargeGlyph = CType(resources.GetObject("mnu_RefreshReports.LargeGlyph"), System.Drawing.Image)
        Me.mnu_RefreshReports.Name = "mnu_RefreshReports"
        '
        'mnu_Exit
        '
        Me.mnu_Exit.Caption = "Exit"
        Me.mnu_Exit.Glyph = CType(resources.GetObject("mnu_Exit.Glyph"), System.Drawing.Image)
        Me.mnu_Exit.Id = 179
        Me.mnu_Exit.LargeGlyph = CType(resources.GetObject("mnu_Exit.LargeGlyph"), System.Drawing.Image)
        Me.mnu_Exit.Name = "mnu_Exit"
        '
        'mnu_NewReport
        '
        Me.mnu_NewReport.Caption = "New"
        Me.mnu_NewReport.Enabled = False
        Me.mnu_NewReport.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_NewReport
        Me.mnu_NewReport.Id = 182
        Me.mnu_NewReport.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportLarge
        Me.mnu_NewReport.LargeWidth = 50
        Me.mnu_NewReport.Name = "mnu_NewReport"
        '
        'mnu_NewDashboard
        '
        Me.mnu_NewDashboard.Caption = "Dashboard"
        Me.mnu_NewDashboard.Enabled = False
        Me.mnu_NewDashboard.Glyph = XRDesignRibbonControllerResources.Dashboard
        Me.mnu_NewDashboard.Id = 183
        Me.mnu_NewDashboard.LargeGlyph = XRDesignRibbonControllerResources.Dashboard
        Me.mnu_NewDashboard.Name = "mnu_NewDashboard"
        '
        'mnu_runReport
        '
        Me.mnu_runReport.Caption = "Run"
        Me.mnu_runReport.Enabled = False
        Me.mnu_runReport.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Me.mnu_runReport.Id = 184
        Me.mnu_runReport.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.mnu_runReport.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Me.mnu_runReport.LargeWidth = 50
        Me.mnu_runReport.Name = "mnu_runReport"
        '
        'mnu_About
        '
        Me.mnu_About.Caption = "About"
        Me.mnu_About.Id = 185
        Me.mnu_About.LargeGlyph = Global.Gallanex.UI.ReportDesigner.My.Resources.Wizard.Report_Create_PaleBlue
        Me.mnu_About.Name = "mnu_About"
        '
        'mnu_DownloadReports
        '
        Me.mnu_DownloadReports.Caption = "Download From Web"
        Me.mnu_DownloadReports.Glyph = XRDesignRibbonControllerResources.ReportDesignerSingle
        Me.mnu_DownloadReports.Id = 186
        Me.mnu_DownloadReports.LargeGlyph = XRDesignRibbonControllerResources.ReportDesignerSingle
        Me.mnu_DownloadReports.Name = "mnu_DownloadReports"
        '
        'BarButtonItemBUYNOW
        '
        Me.BarButtonItemBUYNOW.Caption = "BUY ONLINE NOW"
        Me.BarButtonItemBUYNOW.Glyph = PrintRibbonControllerResources.button_orange_shoppingCart
        Me.BarButtonItemBUYNOW.Id = 187
        Me.BarButtonItemBUYNOW.LargeGlyph = PrintRibbonControllerResources.button_orange_shoppingCart
        Me.BarButtonItemBUYNOW.LargeWidth = 100
        Me.BarButtonItemBUYNOW.Name = "BarButtonItemBUYNOW"
        '
        'RibbonPageReports
        '
        Me.RibbonPageReports.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupDB, Me.RibbonPageGroup4, Me.RibbonPageGroup6, Me.RibbonPageGroupReports, Me.RibbonPageGroupImport, Me.RibbonPageGroupSQQL, Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageBUYNOW})
        Me.RibbonPageReports.Name = "RibbonPageReports"
        Me.RibbonPageReports.Text = "Report List"
        '
        'RibbonPageGroupDB
        '
        Me.RibbonPageGroupDB.ItemLinks.Add(Me.mnu_Logon)
        Me.RibbonPageGroupDB.ItemLinks.Add(Me.mnu_LogOff)
        Me.RibbonPageGroupDB.Name = "RibbonPageGroupDB"
        Me.RibbonPageGroupDB.ShowCaptionButton = False
        Me.RibbonPageGroupDB.Text = "ACT Databases"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_NewReport)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_CreateReportACT)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.ShowCaptionButton = False
        Me.RibbonPageGroup4.Text = "Reports"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.mnu_runReport)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.mnu_ModifyReportACT)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.ShowCaptionButton = False
        Me.RibbonPageGroup6.Text = "Run"
        '
        'RibbonPageGroupReports
        '
        Me.RibbonPageGroupReports.ItemLinks.Add(Me.mnu_DuplicateReportACT, True)
        Me.RibbonPageGroupReports.ItemLinks.Add(Me.mnu_AttributesReportACT)
        Me.RibbonPageGroupReports.ItemLinks.Add(Me.mnu_DeleteReportACT)
        Me.RibbonPageGroupReports.Name = "RibbonPageGroupReports"
        Me.RibbonPageGroupReports.ShowCaptionButton = False
        Me.RibbonPageGroupReports.Text = "Report Options"
        '
        'RibbonPageGroupImport
        '
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.mnu_ImportReports)
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.mnu_ExportReports)
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.mnu_RefreshReports)
        Me.RibbonPageGroupImport.ItemLinks.Add(Me.mnu_DownloadReports)
        Me.RibbonPageGroupImport.Name = "RibbonPageGroupImport"
        Me.RibbonPageGroupImport.ShowCaptionButton = False
        Me.RibbonPageGroupImport.Text = "Import/Export"
        '
        'RibbonPageGroupSQQL
        '
        Me.RibbonPageGroupSQQL.ItemLinks.Add(Me.mnu_SQLWizard)
        Me.RibbonPageGroupSQQL.Name = "RibbonPageGroupSQQL"
        Me.RibbonPageGroupSQQL.ShowCaptionButton = False
        Me.RibbonPageGroupSQQL.Text = "SQL"
        Me.RibbonPageGroupSQQL.Visible = False
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ribbonGallerySkins)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.ShowCaptionButton = False
        Me.RibbonPageGroup1.Text = "Skins"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_About)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_Exit)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.ShowCaptionButton = False
        Me.RibbonPageGroup2.Text = "Impact"
        '
        'RibbonPageBUYNOW
        '
        Me.RibbonPageBUYNOW.ItemLinks.Add(Me.BarButtonItemBUYNOW)
        Me.RibbonPageBUYNOW.Name = "RibbonPageBUYNOW"
        Me.RibbonPageBUYNOW.ShowCaptionButton = False
        Me.RibbonPageBUYNOW.Text = "TRIAL MODE"
        Me.RibbonPageBUYNOW.Visible = False
        '
        'RecentlyUsedItemsComboBox1
        '
        Me.RecentlyUsedItemsComboBox1.AutoHeight = False
        Me.RecentlyUsedItemsComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RecentlyUsedItemsComboBox1.Name = "RecentlyUsedItemsComboBox1"
        '
        'DesignRepositoryItemComboBox1
        '
        Me.DesignRepositoryItemComboBox1.AutoHeight = False
        Me.DesignRepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DesignRepositoryItemComboBox1.Name = "DesignRepositoryItemComboBox1"
        '
        'GridExReports
        '
        Me.GridExReports.AllowCardSizing = False
        Me.GridExReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReports.ColumnAutoResize = True
        GridEXLayout1.LayoutString = resources.GetString("GridExReports_DesignTimeLayout.LayoutString")
        Me.GridExReports.DesignTimeLayout = GridEXLayout1
        Me.GridExReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExReports.EmptyRows = True
        Me.GridExReports.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridExReports.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridExReports.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridExReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridExReports.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridExReports.GroupByBoxVisible = False
        Me.GridExReports.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExReports.ImageList = Me.ImageList1
        Me.GridExReports.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridExReports.Location = New System.Drawing.Point(0, 147)
        Me.GridExReports.Name = "GridExReports"
        Me.GridExReports.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridExReports.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReports.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        Me.GridExReports.SettingsKey = "ReportDesignerGridExExReports"
        Me.GridExReports.Size = New System.Drawing.Size(1159, 537)
        Me.GridExReports.TabIndex = 19
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(1, "dashboard")
        Me.ImageList1.Images.SetKeyName(2, "Dataset")
        '
        'UiCommand2
        '
        Me.UiCommand2.Key = "mng_DeleteReport..."
        Me.UiCommand2.Name = "UiCommand2"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mng_ReportWizard1
        '
        Me.mng_ReportWizard1.Key = "mng_ReportWizard"
        Me.mng_ReportWizard1.Name = "mng_ReportWizard1"
        '
        'UiCommand1
        '
        Me.UiCommand1.Key = "mng_DuplicateReport..."
        Me.UiCommand1.Name = "UiCommand1"
        '
        'UiCommand3
        '
        Me.UiCommand3.Key = "mng_ReportAttributes..."
        Me.UiCommand3.Name = "UiCommand3"
        '
        'mng_ModifyReport1
        '
        Me.mng_ModifyReport1.Key = "mng_ModifyReport"
        Me.mng_ModifyReport1.Name = "mng_ModifyReport1"
        '
        'Bar4
        '
        Me.Bar4.BarName = "Custom 1"
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar4.Text = "Custom 1"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "RibbonPageGroup3"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 1"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.Text = "Custom 1"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.ShowCaptionButton = False
        Me.RibbonPageGroup10.Text = "Skins"
        '
        'bar1
        '
        Me.bar1.BarName = "Custom 1"
        Me.bar1.DockCol = 0
        Me.bar1.DockRow = 0
        Me.bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.bar1.Text = "Custom 1"
        '
        'frmImpactReportDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1159, 684)
        Me.Controls.Add(Me.GridExReports)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImpactReportDesigner"
        Me.Ribbon = Me.RibbonControl1
        Me.Text = "Impact Report Designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents XrDesignRibbonController1 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonController
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents CommandBarItem1 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem2 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem3 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem4 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem5 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem6 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem7 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem8 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem9 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem10 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem11 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem12 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem15 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem16 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem17 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem18 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem19 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem20 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem21 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem22 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem23 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem24 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem25 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem26 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandColorBarItem1 As DevExpress.XtraReports.UserDesigner.CommandColorBarItem
    Friend WithEvents CommandColorBarItem2 As DevExpress.XtraReports.UserDesigner.CommandColorBarItem
    Friend WithEvents CommandBarItem27 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem28 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem29 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem30 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem35 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem36 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem37 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem38 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem52 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem53 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents PrintPreviewBarItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem29 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem30 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem31 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem32 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem33 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem34 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem35 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem36 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem37 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem38 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem39 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem40 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem41 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem42 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem43 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem44 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem45 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem48 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents BarButtonItemAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RecentlyUsedItemsComboBox1 As DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox
    Friend WithEvents DesignRepositoryItemComboBox1 As DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox
End Class
