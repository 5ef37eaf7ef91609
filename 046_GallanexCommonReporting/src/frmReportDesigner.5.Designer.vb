Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraPrinting.Localization
Imports DevExpress.XtraReports.UserDesigner

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim XRDesignPanelListener28 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener29 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener30 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener31 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener32 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener33 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener34 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener35 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        '
        'PrintPreviewRibbonPageGroup3
        '
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem27.Text = "Page Setup"
        ToolTipItem27.Appearance.Image = CType(PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog, System.Drawing.Image)
        ToolTipItem27.Appearance.Options.UseImage = True
        ToolTipItem27.Image = CType(PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog, System.Drawing.Image)
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Show the Page Setup dialog."
        SuperToolTip27.Items.Add(ToolTipTitleItem27)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.MaxWidth = 318
        Me.PrintPreviewRibbonPageGroup3.SuperTip = SuperToolTip27
        Me.PrintPreviewRibbonPageGroup3.Text = "Page Setup"
        '
        'PrintPreviewRibbonPageGroup4
        '
        Me.PrintPreviewRibbonPageGroup4.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup4.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_Find, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem3)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem1)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemspacer3)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem16, True)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem17)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemSpacer)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem19)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem18)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemSpacer2)
        Me.PrintPreviewRibbonPageGroup4.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Navigation
        Me.PrintPreviewRibbonPageGroup4.Name = "PrintPreviewRibbonPageGroup4"
        Me.PrintPreviewRibbonPageGroup4.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup4.Text = "Navigation"
        '
        'PrintPreviewRibbonPageGroup5
        '
        Me.PrintPreviewRibbonPageGroup5.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup5.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_Zoom, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem10)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem11)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem12)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem20)
        Me.PrintPreviewRibbonPageGroup5.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Zoom
        Me.PrintPreviewRibbonPageGroup5.Name = "PrintPreviewRibbonPageGroup5"
        Me.PrintPreviewRibbonPageGroup5.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup5.Text = "Tools"
        '
        'PrintPreviewRibbonPageGroup6
        '
        Me.PrintPreviewRibbonPageGroup6.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup6.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_Watermark, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem21)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem22)
        Me.PrintPreviewRibbonPageGroup6.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Background
        Me.PrintPreviewRibbonPageGroup6.Name = "PrintPreviewRibbonPageGroup6"
        Me.PrintPreviewRibbonPageGroup6.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup6.Text = "Page Background"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem13)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem15)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem14)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.ShowCaptionButton = False
        Me.RibbonPageGroup5.Text = "Zoom"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_ClosePrivew)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.ShowCaptionButton = False
        Me.RibbonPageGroup4.Text = "Close"
        '
        'RibbonPageDashboard
        '
        Me.RibbonPageDashboard.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup17, Me.RibbonPageGroup18, Me.RibbonPageGroup19})
        Me.RibbonPageDashboard.Image = CType(resources.GetObject("RibbonPageDashboard.Image"), System.Drawing.Image)
        Me.RibbonPageDashboard.Name = "RibbonPageDashboard"
        Me.RibbonPageDashboard.Text = "Dashboard"
        Me.RibbonPageDashboard.Visible = False
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_saveDashboard)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_UndoDashboard)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.ShowCaptionButton = False
        Me.RibbonPageGroup2.Text = "Report"
        '
        'RibbonPageGroup17
        '
        Me.RibbonPageGroup17.ItemLinks.Add(Me.nu_RunDashboard)
        Me.RibbonPageGroup17.Name = "RibbonPageGroup17"
        Me.RibbonPageGroup17.ShowCaptionButton = False
        Me.RibbonPageGroup17.Text = "Run"
        '
        'RibbonPageGroup18
        '
        Me.RibbonPageGroup18.ItemLinks.Add(Me.mnu_ColumnsDashboard)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.mnu_MathDashboard)
        Me.RibbonPageGroup18.Name = "RibbonPageGroup18"
        Me.RibbonPageGroup18.ShowCaptionButton = False
        Me.RibbonPageGroup18.Text = "Properties"
        '
        'RibbonPageGroup19
        '
        Me.RibbonPageGroup19.ItemLinks.Add(Me.mnu_CloseDashboard)
        Me.RibbonPageGroup19.Name = "RibbonPageGroup19"
        Me.RibbonPageGroup19.ShowCaptionButton = False
        Me.RibbonPageGroup19.Text = "Close"
        '
        'RibbonPageTables
        '
        Me.RibbonPageTables.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup12, Me.RibbonPageGroup13, Me.RibbonPageGroup14, Me.RibbonPageGroup15, Me.RibbonPageGroup16})
        Me.RibbonPageTables.Image = CType(PrintRibbonControllerResources.run_Report_Green_Small, System.Drawing.Image)
        Me.RibbonPageTables.Name = "RibbonPageTables"
        Me.RibbonPageTables.Text = "Table Builder"
        '
        'RibbonPageGroup12
        '
        Me.RibbonPageGroup12.ItemLinks.Add(Me.mnu_saveTables)
        Me.RibbonPageGroup12.ItemLinks.Add(Me.mnu_TablesUndo)
        Me.RibbonPageGroup12.Name = "RibbonPageGroup12"
        Me.RibbonPageGroup12.ShowCaptionButton = False
        Me.RibbonPageGroup12.Text = "Report"
        '
        'RibbonPageGroup13
        '
        Me.RibbonPageGroup13.ItemLinks.Add(Me.Mnu_RunTable)
        Me.RibbonPageGroup13.Name = "RibbonPageGroup13"
        Me.RibbonPageGroup13.ShowCaptionButton = False
        Me.RibbonPageGroup13.Text = "Run"
        '
        'RibbonPageGroup14
        '
        Me.RibbonPageGroup14.ItemLinks.Add(Me.mnu_ConvertTablesToQuery)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.mnu_AddTableTables)
        Me.RibbonPageGroup14.Name = "RibbonPageGroup14"
        Me.RibbonPageGroup14.ShowCaptionButton = False
        Me.RibbonPageGroup14.Text = "Properties"
        '
        'RibbonPageGroup15
        '
        Me.RibbonPageGroup15.ItemLinks.Add(Me.mnu_MapTables)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.mnu_StatsTable)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.mnu_DataDictionaryTable)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.mnu_SettingsTable)
        Me.RibbonPageGroup15.Name = "RibbonPageGroup15"
        Me.RibbonPageGroup15.ShowCaptionButton = False
        Me.RibbonPageGroup15.Text = "Settings"
        '
        'RibbonPageGroup16
        '
        Me.RibbonPageGroup16.ItemLinks.Add(Me.mnu_CloseTable)
        Me.RibbonPageGroup16.Name = "RibbonPageGroup16"
        Me.RibbonPageGroup16.ShowCaptionButton = False
        Me.RibbonPageGroup16.Text = "Close"
        '
        'RibbonPageQuery
        '
        Me.RibbonPageQuery.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup7, Me.RibbonPageGroup8, Me.RibbonPageGroup9, Me.RibbonPageGroup10, Me.RibbonPageGroup11})
        Me.RibbonPageQuery.Image = CType(PrintRibbonControllerResources.run_Report_Green_Small, System.Drawing.Image)
        Me.RibbonPageQuery.Name = "RibbonPageQuery"
        Me.RibbonPageQuery.Text = "Query Builder"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.mnu_saveQuery)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.mnu_QueryUndo)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.ShowCaptionButton = False
        Me.RibbonPageGroup7.Text = "Report"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.Mnu_RunQuery)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.ShowCaptionButton = False
        Me.RibbonPageGroup8.Text = "Run"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.mnu_PropertiesQuery)
        Me.RibbonPageGroup9.ItemLinks.Add(Me.mnu_AddTableQuery)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.ShowCaptionButton = False
        Me.RibbonPageGroup9.Text = "Properties"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_MapQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_StatsQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_DataDictionaryQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_SettingsQuery)
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.ShowCaptionButton = False
        Me.RibbonPageGroup10.Text = "Settings"
        '
        'RibbonPageGroup11
        '
        Me.RibbonPageGroup11.ItemLinks.Add(Me.mnu_CloseQuery)
        Me.RibbonPageGroup11.Name = "RibbonPageGroup11"
        Me.RibbonPageGroup11.ShowCaptionButton = False
        Me.RibbonPageGroup11.Text = "Close"
        '
        'XrHtmlRibbonPage1
        '
        Me.XrHtmlRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XrDesignRibbonPageGroup9, Me.RibbonPageGroup6})
        Me.XrHtmlRibbonPage1.Image = CType(PrintRibbonControllerResources.RibbonPrintPreview_EditPageHF, System.Drawing.Image)
        Me.XrHtmlRibbonPage1.Name = "XrHtmlRibbonPage1"
        Me.XrHtmlRibbonPage1.Text = "HTML View"
        Me.XrHtmlRibbonPage1.Visible = False
        '
        'XrDesignRibbonPageGroup9
        '
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem47)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem48)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem49, True)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem50)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem51, True)
        Me.XrDesignRibbonPageGroup9.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.HtmlNavigation
        Me.XrDesignRibbonPageGroup9.Name = "XrDesignRibbonPageGroup9"
        Me.XrDesignRibbonPageGroup9.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup9.Text = "Navigation"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.mnu_CloseHTMLView)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.ShowCaptionButton = False
        Me.RibbonPageGroup6.Text = "Close"
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem1, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem48)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem1)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 748)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1211, 31)
        '
        'XrDesignDockManager1
        '
        Me.XrDesignDockManager1.DockingOptions.ShowCaptionImage = True
        Me.XrDesignDockManager1.DockingOptions.ShowCloseButton = False
        Me.XrDesignDockManager1.Form = Me
        Me.XrDesignDockManager1.ImageStream = CType(resources.GetObject("XrDesignDockManager1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.XrDesignDockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.panelContainer2, Me.panelContainer3})
        Me.XrDesignDockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'panelContainer2
        '
        Me.panelContainer2.ActiveChild = Me.FieldListDockPanel1
        Me.panelContainer2.Controls.Add(Me.ReportExplorerDockPanel1)
        Me.panelContainer2.Controls.Add(Me.FieldListDockPanel1)
        Me.panelContainer2.Controls.Add(Me.ToolBoxDockPanel1)
        Me.panelContainer2.Controls.Add(Me.PropertyGridDockPanel1)
        Me.panelContainer2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer2.FloatVertical = True
        Me.panelContainer2.ID = New System.Guid("0092370a-2739-4a4b-8440-6889a7c18708")
        Me.panelContainer2.ImageIndex = 0
        Me.panelContainer2.Location = New System.Drawing.Point(813, 148)
        Me.panelContainer2.Name = "panelContainer2"
        Me.panelContainer2.OriginalSize = New System.Drawing.Size(398, 200)
        Me.panelContainer2.Size = New System.Drawing.Size(398, 600)
        Me.panelContainer2.Tabbed = True
        Me.panelContainer2.Text = "panelContainer2"
        '
        'FieldListDockPanel1
        '
        Me.FieldListDockPanel1.Controls.Add(Me.FieldListDockPanel1_Container)
        Me.FieldListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.FieldListDockPanel1.ID = New System.Guid("faf69838-a93f-4114-83e8-d0d09cc5ce95")
        Me.FieldListDockPanel1.ImageIndex = 0
        Me.FieldListDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.FieldListDockPanel1.Name = "FieldListDockPanel1"
        Me.FieldListDockPanel1.OriginalSize = New System.Drawing.Size(390, 545)
        Me.FieldListDockPanel1.Size = New System.Drawing.Size(390, 545)
        Me.FieldListDockPanel1.Text = "Field List"
        Me.FieldListDockPanel1.XRDesignPanel = Nothing
        '
        'FieldListDockPanel1_Container
        '
        Me.FieldListDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.FieldListDockPanel1_Container.Name = "FieldListDockPanel1_Container"
        Me.FieldListDockPanel1_Container.Size = New System.Drawing.Size(390, 545)
        Me.FieldListDockPanel1_Container.TabIndex = 0
        '
        'ReportExplorerDockPanel1
        '
        Me.ReportExplorerDockPanel1.Controls.Add(Me.ReportExplorerDockPanel1_Container)
        Me.ReportExplorerDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ReportExplorerDockPanel1.ID = New System.Guid("fb3ec6cc-3b9b-4b9c-91cf-cff78c1edbf1")
        Me.ReportExplorerDockPanel1.ImageIndex = 3
        Me.ReportExplorerDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ReportExplorerDockPanel1.Name = "ReportExplorerDockPanel1"
        Me.ReportExplorerDockPanel1.OriginalSize = New System.Drawing.Size(390, 545)
        Me.ReportExplorerDockPanel1.Size = New System.Drawing.Size(390, 545)
        Me.ReportExplorerDockPanel1.Text = "Report Explorer"
        Me.ReportExplorerDockPanel1.XRDesignPanel = Nothing
        '
        'ReportExplorerDockPanel1_Container
        '
        Me.ReportExplorerDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ReportExplorerDockPanel1_Container.Name = "ReportExplorerDockPanel1_Container"
        Me.ReportExplorerDockPanel1_Container.Size = New System.Drawing.Size(390, 545)
        Me.ReportExplorerDockPanel1_Container.TabIndex = 0
        '
        'ToolBoxDockPanel1
        '
        Me.ToolBoxDockPanel1.Controls.Add(Me.ToolBoxDockPanel1_Container)
        Me.ToolBoxDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ToolBoxDockPanel1.ID = New System.Guid("161a5a1a-d9b9-4f06-9ac4-d0c3e507c54f")
        Me.ToolBoxDockPanel1.ImageIndex = 4
        Me.ToolBoxDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ToolBoxDockPanel1.Name = "ToolBoxDockPanel1"
        Me.ToolBoxDockPanel1.OriginalSize = New System.Drawing.Size(390, 545)
        Me.ToolBoxDockPanel1.Size = New System.Drawing.Size(390, 545)
        Me.ToolBoxDockPanel1.Text = "Tool Box"
        Me.ToolBoxDockPanel1.XRDesignPanel = Nothing
        '
        'ToolBoxDockPanel1_Container
        '
        Me.ToolBoxDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ToolBoxDockPanel1_Container.Name = "ToolBoxDockPanel1_Container"
        Me.ToolBoxDockPanel1_Container.Size = New System.Drawing.Size(390, 545)
        Me.ToolBoxDockPanel1_Container.TabIndex = 0
        '
        'PropertyGridDockPanel1
        '
        Me.PropertyGridDockPanel1.Controls.Add(Me.PropertyGridDockPanel1_Container)
        Me.PropertyGridDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.PropertyGridDockPanel1.FloatVertical = True
        Me.PropertyGridDockPanel1.ID = New System.Guid("b38d12c3-cd06-4dec-b93d-63a0088e495a")
        Me.PropertyGridDockPanel1.ImageIndex = 2
        Me.PropertyGridDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.PropertyGridDockPanel1.Name = "PropertyGridDockPanel1"
        Me.PropertyGridDockPanel1.OriginalSize = New System.Drawing.Size(390, 545)
        Me.PropertyGridDockPanel1.Size = New System.Drawing.Size(390, 545)
        Me.PropertyGridDockPanel1.Text = "Property Grid"
        Me.PropertyGridDockPanel1.XRDesignPanel = Nothing
        '
        'PropertyGridDockPanel1_Container
        '
        Me.PropertyGridDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridDockPanel1_Container.Name = "PropertyGridDockPanel1_Container"
        Me.PropertyGridDockPanel1_Container.Size = New System.Drawing.Size(390, 545)
        Me.PropertyGridDockPanel1_Container.TabIndex = 0
        '
        'panelContainer3
        '
        Me.panelContainer3.ActiveChild = Me.GroupAndSortDockPanel1
        Me.panelContainer3.Controls.Add(Me.GroupAndSortDockPanel1)
        Me.panelContainer3.Controls.Add(Me.ErrorListDockPanel1)
        Me.panelContainer3.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.panelContainer3.FloatVertical = True
        Me.panelContainer3.ID = New System.Guid("282f1fb7-03e1-4d80-9f77-429ef9beac8e")
        Me.panelContainer3.ImageIndex = 1
        Me.panelContainer3.Location = New System.Drawing.Point(0, 569)
        Me.panelContainer3.Name = "panelContainer3"
        Me.panelContainer3.OriginalSize = New System.Drawing.Size(200, 179)
        Me.panelContainer3.Size = New System.Drawing.Size(813, 179)
        Me.panelContainer3.Tabbed = True
        Me.panelContainer3.Text = "panelContainer3"
        '
        'GroupAndSortDockPanel1
        '
        Me.GroupAndSortDockPanel1.Controls.Add(Me.GroupAndSortDockPanel1_Container)
        Me.GroupAndSortDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.GroupAndSortDockPanel1.ID = New System.Guid("4bab159e-c495-4d67-87dc-f4e895da443e")
        Me.GroupAndSortDockPanel1.ImageIndex = 1
        Me.GroupAndSortDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.GroupAndSortDockPanel1.Name = "GroupAndSortDockPanel1"
        Me.GroupAndSortDockPanel1.OriginalSize = New System.Drawing.Size(1203, 124)
        Me.GroupAndSortDockPanel1.Size = New System.Drawing.Size(805, 124)
        Me.GroupAndSortDockPanel1.Text = "Group and Sort"
        Me.GroupAndSortDockPanel1.XRDesignPanel = Nothing
        '
        'GroupAndSortDockPanel1_Container
        '
        Me.GroupAndSortDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.GroupAndSortDockPanel1_Container.Name = "GroupAndSortDockPanel1_Container"
        Me.GroupAndSortDockPanel1_Container.Size = New System.Drawing.Size(805, 124)
        Me.GroupAndSortDockPanel1_Container.TabIndex = 0
        '
        'ErrorListDockPanel1
        '
        Me.ErrorListDockPanel1.Controls.Add(Me.ErrorListDockPanel1_Container)
        Me.ErrorListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ErrorListDockPanel1.ID = New System.Guid("5a9a01fd-6e95-4e81-a8c4-ac63153d7488")
        Me.ErrorListDockPanel1.ImageIndex = 5
        Me.ErrorListDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ErrorListDockPanel1.Name = "ErrorListDockPanel1"
        Me.ErrorListDockPanel1.OriginalSize = New System.Drawing.Size(1203, 124)
        Me.ErrorListDockPanel1.Size = New System.Drawing.Size(805, 124)
        Me.ErrorListDockPanel1.Text = "Scripts Errors"
        Me.ErrorListDockPanel1.XRDesignPanel = Nothing
        '
        'ErrorListDockPanel1_Container
        '
        Me.ErrorListDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ErrorListDockPanel1_Container.Name = "ErrorListDockPanel1_Container"
        Me.ErrorListDockPanel1_Container.Size = New System.Drawing.Size(805, 124)
        Me.ErrorListDockPanel1_Container.TabIndex = 0
        '
        'XrDesignPanelListener28
        '
        XRDesignPanelListener28.DesignControl = Me.XrDesignRibbonController1
        '
        'XrDesignPanelListener29
        '
        XRDesignPanelListener29.DesignControl = Me.XrDesignDockManager1
        '
        'XrDesignPanelListener30
        '
        XRDesignPanelListener30.DesignControl = Me.FieldListDockPanel1
        '
        'XrDesignPanelListener31
        '
        XRDesignPanelListener31.DesignControl = Me.PropertyGridDockPanel1
        '
        'XrDesignPanelListener32
        '
        XRDesignPanelListener32.DesignControl = Me.ReportExplorerDockPanel1
        '
        'XrDesignPanelListener33
        '
        XRDesignPanelListener33.DesignControl = Me.ToolBoxDockPanel1
        '
        'XrDesignPanelListener34
        '
        XRDesignPanelListener34.DesignControl = Me.GroupAndSortDockPanel1
        '
        'XrDesignPanelListener35
        '
        XRDesignPanelListener35.DesignControl = Me.ErrorListDockPanel1
        '
        'XrDesignMdiController1
        '
        Me.XrDesignMdiController1.DesignPanelListeners.AddRange(New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener() {XRDesignPanelListener28, XRDesignPanelListener29, XRDesignPanelListener30, XRDesignPanelListener31, XRDesignPanelListener32, XRDesignPanelListener33, XRDesignPanelListener34, XRDesignPanelListener35})
        Me.XrDesignMdiController1.Form = Me
        Me.XrDesignMdiController1.XtraTabbedMdiManager = Me.XrTabbedMdiManager1
        '
        'XrTabbedMdiManager1
        '
        Me.XrTabbedMdiManager1.MdiParent = Me
        '
        'pnlContainerFillQuery
        '
        Me.pnlContainerFillQuery.Location = New System.Drawing.Point(50, 173)
        Me.pnlContainerFillQuery.Name = "pnlContainerFillQuery"
        Me.pnlContainerFillQuery.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlContainerFillQuery.Panel1
        '
        Me.pnlContainerFillQuery.Panel1.Controls.Add(Me.QueryBuilder1)
        '
        'pnlContainerFillQuery.Panel2
        '
        Me.pnlContainerFillQuery.Panel2.Controls.Add(Me.SplitContainerBottom)
        Me.pnlContainerFillQuery.Size = New System.Drawing.Size(462, 569)
        Me.pnlContainerFillQuery.SplitterDistance = 375
        Me.pnlContainerFillQuery.SplitterWidth = 8
        Me.pnlContainerFillQuery.TabIndex = 11
        Me.pnlContainerFillQuery.Visible = False
        '
        'QueryBuilder1
        '
        Me.QueryBuilder1.AddObjectFormOptions.Height = 342
        Me.QueryBuilder1.AddObjectFormOptions.MinimumSize = New System.Drawing.Size(430, 430)
        Me.QueryBuilder1.AddObjectFormOptions.ShowProcedures = False
        Me.QueryBuilder1.AddObjectFormOptions.Width = 300
        Me.QueryBuilder1.CheckedFieldsCountInCaption = True
        Me.QueryBuilder1.CriteriaListOptions.ConditionColumnWidth = 116
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListHeight = 135
        Me.QueryBuilder1.CriteriaListOptions.ExpressionColumnWidth = 156
        Me.QueryBuilder1.CriteriaListOptions.InitialOrColumnsCount = 4
        Me.QueryBuilder1.CriteriaListOptions.SortOrderColumnWidth = 65
        Me.QueryBuilder1.CriteriaListOptions.SortTypeColumnWidth = 65
        Me.QueryBuilder1.DefaultDiagramObjectWidth = 250
        Me.QueryBuilder1.DiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.DiagramObjectFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.QueryBuilder1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QueryBuilder1.FieldListOptions.CollapseExpandButtonLocation = ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation.LeftTop
        Me.QueryBuilder1.FieldListOptions.DefaultFieldListWidth = 250
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Color = System.Drawing.Color.LightBlue
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Visible = True
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Width = 40
        Me.QueryBuilder1.FieldListOptions.HideAsteriskItem = True
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.PKIcon = CType(resources.GetObject("resource.PKIcon1"), System.Drawing.Image)
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.Width = 10
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Color = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.PKColor = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Width = 250
        Me.QueryBuilder1.FieldListOptions.SortType = ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType.Display
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Color = System.Drawing.SystemColors.GrayText
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Margin = 3
        Me.QueryBuilder1.FlatBorders = True
        Me.QueryBuilder1.FocusedDiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.LinkOptions.CreateLinksByIdenticalFieldNames = True
        Me.QueryBuilder1.Location = New System.Drawing.Point(0, 0)
        Me.QueryBuilder1.MaxDiagramObjectHeight = 200
        Me.QueryBuilder1.MetadataProvider = Me.oledbMetadataProvider1
        Me.QueryBuilder1.MetadataTreeOptions.DatabaseImageIndex = 6
        Me.QueryBuilder1.MetadataTreeOptions.ImageList = Me.ImageListMetadataTree
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SchemaImageIndex = 5
        Me.QueryBuilder1.MetadataTreeOptions.SortingType = ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType.SortTablesView
        Me.QueryBuilder1.MetadataTreeOptions.SynonymsNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SystemProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.SystemTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.SystemViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.TreeWidth = 200
        Me.QueryBuilder1.MetadataTreeOptions.UserProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.UserTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.UserViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeText = Nothing
        Me.QueryBuilder1.Name = "QueryBuilder1"
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldImageIndex = 8
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsImageIndex = 7
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsNodeText = "Expressions"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromImageIndex = 4
        Me.QueryBuilder1.QueryStructureTreeOptions.FromNodeText = "Objects"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromObjImageIndex = 0
        Me.QueryBuilder1.QueryStructureTreeOptions.ImageList = Nothing
        Me.QueryBuilder1.QueryStructureTreeOptions.QueriesImageIndex = 3
        Me.QueryBuilder1.QueryStructureTreeOptions.TreeVisible = False
        Me.QueryBuilder1.QueryStructureTreeOptions.UnionsNodeText = "Unions"
        Me.QueryBuilder1.Size = New System.Drawing.Size(462, 375)
        Me.QueryBuilder1.SleepModeText = Nothing
        Me.QueryBuilder1.SnapSize = New System.Drawing.Size(5, 5)
        Me.QueryBuilder1.SyntaxProvider = Me.MssqlSyntaxProvider1
        Me.QueryBuilder1.TabIndex = 3
        Me.QueryBuilder1.TreeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        '
        'oledbMetadataProvider1
        '
        Me.oledbMetadataProvider1.Connection = Nothing
        '
        'ImageListMetadataTree
        '
        Me.ImageListMetadataTree.ImageStream = CType(resources.GetObject("ImageListMetadataTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMetadataTree.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListMetadataTree.Images.SetKeyName(0, "0.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(1, "1.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(2, "2.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(3, "3.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(4, "4.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(5, "5.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(6, "6.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(7, "7.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(8, "8.bmp")
        '
        'SplitContainerBottom
        '
        Me.SplitContainerBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerBottom.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerBottom.Name = "SplitContainerBottom"
        Me.SplitContainerBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerBottom.Panel1
        '
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.SyntaxEditorControl1)
        '
        'SplitContainerBottom.Panel2
        '
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.uiBtnExportXMLQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.uiBtnExportExcelQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.GridEXResultsQuery)
        Me.SplitContainerBottom.Size = New System.Drawing.Size(462, 186)
        Me.SplitContainerBottom.SplitterDistance = 78
        Me.SplitContainerBottom.SplitterWidth = 10
        Me.SplitContainerBottom.TabIndex = 6
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.AcceptsTab = True
        Me.SyntaxEditorControl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SyntaxEditorControl1.CaseSensitive = False
        Me.SyntaxEditorControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SyntaxEditorControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(462, 78)
        Me.SyntaxEditorControl1.TabIndex = 5
        Me.SyntaxEditorControl1.Text = ""
        '
        'uiBtnExportXMLQuery
        '
        Me.uiBtnExportXMLQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnExportXMLQuery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportXMLQuery.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportXMLQuery.Location = New System.Drawing.Point(228, 79)
        Me.uiBtnExportXMLQuery.Name = "uiBtnExportXMLQuery"
        Me.uiBtnExportXMLQuery.Size = New System.Drawing.Size(117, 19)
        Me.uiBtnExportXMLQuery.TabIndex = 7
        Me.uiBtnExportXMLQuery.Text = "Export To XML"
        Me.uiBtnExportXMLQuery.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportXMLQuery.UseVisualStyleBackColor = True
        '
        'uiBtnExportExcelQuery
        '
        Me.uiBtnExportExcelQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnExportExcelQuery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportExcelQuery.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportExcelQuery.Location = New System.Drawing.Point(344, 79)
        Me.uiBtnExportExcelQuery.Name = "uiBtnExportExcelQuery"
        Me.uiBtnExportExcelQuery.Size = New System.Drawing.Size(117, 19)
        Me.uiBtnExportExcelQuery.TabIndex = 6
        Me.uiBtnExportExcelQuery.Text = "Export To Excel"
        Me.uiBtnExportExcelQuery.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportExcelQuery.UseVisualStyleBackColor = True
        '
        'GridEXResultsQuery
        '
        Me.GridEXResultsQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXResultsQuery.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXResultsQuery.GroupByBoxVisible = False
        Me.GridEXResultsQuery.Location = New System.Drawing.Point(0, 0)
        Me.GridEXResultsQuery.Name = "GridEXResultsQuery"
        Me.GridEXResultsQuery.RecordNavigator = True
        Me.GridEXResultsQuery.Size = New System.Drawing.Size(462, 98)
        Me.GridEXResultsQuery.TabIndex = 5
        '
        'pnlContainerFillTables
        '
        Me.pnlContainerFillTables.Controls.Add(Me.SplitContainerTableBuilder)
        Me.pnlContainerFillTables.Location = New System.Drawing.Point(650, 213)
        Me.pnlContainerFillTables.Name = "pnlContainerFillTables"
        Me.pnlContainerFillTables.Size = New System.Drawing.Size(345, 554)
        Me.pnlContainerFillTables.TabIndex = 4
        Me.pnlContainerFillTables.Visible = False
        '
        'SplitContainerTableBuilder
        '
        Me.SplitContainerTableBuilder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerTableBuilder.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerTableBuilder.Name = "SplitContainerTableBuilder"
        Me.SplitContainerTableBuilder.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerTableBuilder.Panel1
        '
        Me.SplitContainerTableBuilder.Panel1.Controls.Add(Me.queryBuilderTables)
        '
        'SplitContainerTableBuilder.Panel2
        '
        Me.SplitContainerTableBuilder.Panel2.Controls.Add(Me.SplitContainerTableBuilderBottom)
        Me.SplitContainerTableBuilder.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainerTableBuilder.Size = New System.Drawing.Size(345, 554)
        Me.SplitContainerTableBuilder.SplitterDistance = 277
        Me.SplitContainerTableBuilder.TabIndex = 7
        '
        'queryBuilderTables
        '
        Me.queryBuilderTables.AddObjectFormOptions.Height = 342
        Me.queryBuilderTables.AddObjectFormOptions.MinimumSize = New System.Drawing.Size(430, 430)
        Me.queryBuilderTables.AddObjectFormOptions.ShowProcedures = False
        Me.queryBuilderTables.AddObjectFormOptions.Width = 300
        Me.queryBuilderTables.CriteriaListOptions.CriteriaListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.queryBuilderTables.CriteriaListOptions.CriteriaListHeight = 130
        Me.queryBuilderTables.CriteriaListOptions.CriteriaListVisible = False
        Me.queryBuilderTables.DefaultDiagramObjectWidth = 250
        Me.queryBuilderTables.DiagramObjectColor = System.Drawing.SystemColors.Window
        Me.queryBuilderTables.DiagramObjectFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.queryBuilderTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.queryBuilderTables.FieldListOptions.CollapseExpandButtonLocation = ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation.LeftTop
        Me.queryBuilderTables.FieldListOptions.DefaultFieldListWidth = 250
        Me.queryBuilderTables.FieldListOptions.DescriptionColumnOptions.Color = System.Drawing.Color.LightBlue
        Me.queryBuilderTables.FieldListOptions.DescriptionColumnOptions.Visible = True
        Me.queryBuilderTables.FieldListOptions.DescriptionColumnOptions.Width = 40
        Me.queryBuilderTables.FieldListOptions.MarkColumnOptions.PKIcon = CType(resources.GetObject("resource.PKIcon"), System.Drawing.Image)
    End Sub

End Class
