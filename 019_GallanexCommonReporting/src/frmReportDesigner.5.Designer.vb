Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim XRDesignPanelListener8 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener1 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener2 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener3 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener4 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener5 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener6 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        Dim XRDesignPanelListener7 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener
        '
        'PrintPreviewRibbonPageGroup2
        '
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup2.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem5)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem6)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        '
        'PrintPreviewRibbonPageGroup7
        '
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup7.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_ExportFile, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup7.Text = "Export"
        '
        'PrintPreviewRibbonPageGroup3
        '
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup3.Glyph = CType(PrintRibbonControllerResources.RibbonPrintPreview_PageMargins, System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem8)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem9)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem28)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem26)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem27)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Page Setup"
        ToolTipItem2.Appearance.Image = CType(PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog, System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog, System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Show the Page Setup dialog."
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        SuperToolTip1.Items.Add(ToolTipItem2)
        SuperToolTip1.MaxWidth = 318
        Me.PrintPreviewRibbonPageGroup3.SuperTip = SuperToolTip1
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
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_HelpPageLayout)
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
        Me.RibbonPageTables.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup12, Me.RibbonPageGroup13, Me.RibbonPageGroup14, Me.RibbonPageGroup16})
        Me.RibbonPageTables.Image = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportWizard, System.Drawing.Image)
        Me.RibbonPageTables.Name = "RibbonPageTables"
        Me.RibbonPageTables.Text = "Wizard"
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
        'RibbonPageGroup16
        '
        Me.RibbonPageGroup16.ItemLinks.Add(Me.mnu_HelpTabelBuilder)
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
        Me.RibbonPageGroup11.ItemLinks.Add(Me.mnu_HelpQueryBuilder)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.mnu_CloseQuery)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.mnu_CloseQueryBuilder)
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
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1291, 31)
        '
        'XrDesignDockManager1
        '
        Me.XrDesignDockManager1.DockingOptions.ShowCaptionImage = True
        Me.XrDesignDockManager1.DockingOptions.ShowCloseButton = False
        Me.XrDesignDockManager1.Form = Me
        Me.XrDesignDockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.panelContainer2, Me.panelContainer3})
        Me.XrDesignDockManager1.ImageStream = CType(resources.GetObject("XrDesignDockManager1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.XrDesignDockManager1.SavedVisiblePanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.panelContainer2, Me.panelContainer3})
        Me.XrDesignDockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'panelContainer2
        '
        Me.panelContainer2.ActiveChild = Me.FieldListDockPanel1
        Me.panelContainer2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.panelContainer2.Appearance.Options.UseBackColor = True
        Me.panelContainer2.Controls.Add(Me.ReportExplorerDockPanel1)
        Me.panelContainer2.Controls.Add(Me.FieldListDockPanel1)
        Me.panelContainer2.Controls.Add(Me.ToolBoxDockPanel1)
        Me.panelContainer2.Controls.Add(Me.PropertyGridDockPanel1)
        Me.panelContainer2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer2.FloatVertical = True
        Me.panelContainer2.ID = New System.Guid("0092370a-2739-4a4b-8440-6889a7c18708")
        Me.panelContainer2.ImageIndex = 0
        Me.panelContainer2.Location = New System.Drawing.Point(893, 148)
        Me.panelContainer2.Name = "panelContainer2"
        Me.panelContainer2.OriginalSize = New System.Drawing.Size(398, 200)
        Me.panelContainer2.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer2.SavedIndex = 0
        Me.panelContainer2.Size = New System.Drawing.Size(398, 600)
        Me.panelContainer2.Tabbed = True
        Me.panelContainer2.Text = "panelContainer2"
        Me.panelContainer2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'FieldListDockPanel1
        '
        Me.FieldListDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.FieldListDockPanel1.Appearance.Options.UseBackColor = True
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
        Me.ReportExplorerDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ReportExplorerDockPanel1.Appearance.Options.UseBackColor = True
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
        Me.ToolBoxDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ToolBoxDockPanel1.Appearance.Options.UseBackColor = True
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
        Me.PropertyGridDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.PropertyGridDockPanel1.Appearance.Options.UseBackColor = True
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
        Me.panelContainer3.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.panelContainer3.Appearance.Options.UseBackColor = True
        Me.panelContainer3.Controls.Add(Me.GroupAndSortDockPanel1)
        Me.panelContainer3.Controls.Add(Me.ErrorListDockPanel1)
        Me.panelContainer3.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.panelContainer3.FloatVertical = True
        Me.panelContainer3.ID = New System.Guid("282f1fb7-03e1-4d80-9f77-429ef9beac8e")
        Me.panelContainer3.ImageIndex = 1
        Me.panelContainer3.Location = New System.Drawing.Point(0, 569)
        Me.panelContainer3.Name = "panelContainer3"
        Me.panelContainer3.OriginalSize = New System.Drawing.Size(200, 179)
        Me.panelContainer3.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.panelContainer3.SavedIndex = 0
        Me.panelContainer3.Size = New System.Drawing.Size(1291, 179)
        Me.panelContainer3.Tabbed = True
        Me.panelContainer3.Text = "panelContainer3"
        Me.panelContainer3.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'GroupAndSortDockPanel1
        '
        Me.GroupAndSortDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.GroupAndSortDockPanel1.Appearance.Options.UseBackColor = True
        Me.GroupAndSortDockPanel1.Controls.Add(Me.GroupAndSortDockPanel1_Container)
        Me.GroupAndSortDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.GroupAndSortDockPanel1.ID = New System.Guid("4bab159e-c495-4d67-87dc-f4e895da443e")
        Me.GroupAndSortDockPanel1.ImageIndex = 1
        Me.GroupAndSortDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.GroupAndSortDockPanel1.Name = "GroupAndSortDockPanel1"
        Me.GroupAndSortDockPanel1.OriginalSize = New System.Drawing.Size(1283, 124)
        Me.GroupAndSortDockPanel1.Size = New System.Drawing.Size(1283, 124)
        Me.GroupAndSortDockPanel1.Text = "Group and Sort"
        Me.GroupAndSortDockPanel1.XRDesignPanel = Nothing
        '
        'GroupAndSortDockPanel1_Container
        '
        Me.GroupAndSortDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.GroupAndSortDockPanel1_Container.Name = "GroupAndSortDockPanel1_Container"
        Me.GroupAndSortDockPanel1_Container.Size = New System.Drawing.Size(1283, 124)
        Me.GroupAndSortDockPanel1_Container.TabIndex = 0
        '
        'ErrorListDockPanel1
        '
        Me.ErrorListDockPanel1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ErrorListDockPanel1.Appearance.Options.UseBackColor = True
        Me.ErrorListDockPanel1.Controls.Add(Me.ErrorListDockPanel1_Container)
        Me.ErrorListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ErrorListDockPanel1.ID = New System.Guid("5a9a01fd-6e95-4e81-a8c4-ac63153d7488")
        Me.ErrorListDockPanel1.ImageIndex = 5
        Me.ErrorListDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ErrorListDockPanel1.Name = "ErrorListDockPanel1"
        Me.ErrorListDockPanel1.OriginalSize = New System.Drawing.Size(1283, 124)
        Me.ErrorListDockPanel1.Size = New System.Drawing.Size(1283, 124)
        Me.ErrorListDockPanel1.Text = "Scripts Errors"
        Me.ErrorListDockPanel1.XRDesignPanel = Nothing
        '
        'ErrorListDockPanel1_Container
        '
        Me.ErrorListDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ErrorListDockPanel1_Container.Name = "ErrorListDockPanel1_Container"
        Me.ErrorListDockPanel1_Container.Size = New System.Drawing.Size(1283, 124)
        Me.ErrorListDockPanel1_Container.TabIndex = 0
        '
        'XrDesignMdiController1
        '
        XRDesignPanelListener8.DesignControl = Me.XrDesignRibbonController1
        XRDesignPanelListener1.DesignControl = Me.XrDesignDockManager1
        XRDesignPanelListener2.DesignControl = Me.FieldListDockPanel1
        XRDesignPanelListener3.DesignControl = Me.PropertyGridDockPanel1
        XRDesignPanelListener4.DesignControl = Me.ReportExplorerDockPanel1
        XRDesignPanelListener5.DesignControl = Me.ToolBoxDockPanel1
        XRDesignPanelListener6.DesignControl = Me.GroupAndSortDockPanel1
        XRDesignPanelListener7.DesignControl = Me.ErrorListDockPanel1
        Me.XrDesignMdiController1.DesignPanelListeners.AddRange(New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener() {XRDesignPanelListener8, XRDesignPanelListener1, XRDesignPanelListener2, XRDesignPanelListener3, XRDesignPanelListener4, XRDesignPanelListener5, XRDesignPanelListener6, XRDesignPanelListener7})
        Me.XrDesignMdiController1.Form = Me
        Me.XrDesignMdiController1.XtraTabbedMdiManager = Me.XrTabbedMdiManager1
        '
        'XrTabbedMdiManager1
        '
        Me.XrTabbedMdiManager1.MdiParent = Me
        '
        'pnlContainerFillQuery
        '
        Me.pnlContainerFillQuery.Location = New System.Drawing.Point(76, 163)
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
        Me.pnlContainerFillQuery.Size = New System.Drawing.Size(786, 544)
        Me.pnlContainerFillQuery.SplitterDistance = 275
        Me.pnlContainerFillQuery.SplitterWidth = 8
        Me.pnlContainerFillQuery.TabIndex = 11
        Me.pnlContainerFillQuery.Visible = False
        '
        'QueryBuilder1
        '
        Me.QueryBuilder1.AddObjectFormOptions.Height = 342
        Me.QueryBuilder1.AddObjectFormOptions.MinimumSize = New System.Drawing.Size(430, 430)
        Me.QueryBuilder1.AddObjectFormOptions.Width = 300
        Me.QueryBuilder1.CheckedFieldsCountInCaption = True
        Me.QueryBuilder1.CriteriaListOptions.BackColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.CriteriaListOptions.ConditionColumnWidth = 116
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListHeight = 138
        Me.QueryBuilder1.CriteriaListOptions.ExpressionColumnWidth = 156
        Me.QueryBuilder1.CriteriaListOptions.InitialOrColumnsCount = 4
        Me.QueryBuilder1.CriteriaListOptions.SortOrderColumnWidth = 65
        Me.QueryBuilder1.CriteriaListOptions.SortTypeColumnWidth = 65
        Me.QueryBuilder1.DefaultDiagramObjectWidth = 250
        Me.QueryBuilder1.DiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.DiagramObjectFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.QueryBuilder1.DiagramPaneColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QueryBuilder1.FieldListOptions.CollapseExpandButtonLocation = ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation.Left
        Me.QueryBuilder1.FieldListOptions.DefaultFieldListWidth = 250
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Color = System.Drawing.Color.LightBlue
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Visible = True
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Width = 40
        Me.QueryBuilder1.FieldListOptions.HideAsteriskItem = True
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.PKIcon = CType(resources.GetObject("resource.PKIcon"), System.Drawing.Image)
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.Width = 10
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Color = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.PKColor = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Width = 250
        Me.QueryBuilder1.FieldListOptions.SortType = ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType.Alphabetical
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Color = System.Drawing.SystemColors.GrayText
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Margin = 3
        Me.QueryBuilder1.FlatBorders = True
        Me.QueryBuilder1.FocusedDiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.LinkOptions.CreateLinksByIdenticalFieldNames = True
        Me.QueryBuilder1.Location = New System.Drawing.Point(0, 0)
        Me.QueryBuilder1.MaxDiagramObjectHeight = 200
        Me.QueryBuilder1.MetadataProvider = Me.oledbMetadataProvider1
        Me.QueryBuilder1.MetadataTreeOptions.BackColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.MetadataTreeOptions.DatabaseImageIndex = 6
        Me.QueryBuilder1.MetadataTreeOptions.ImageList = Me.ImageListMetadataTree
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SchemaImageIndex = 5
        Me.QueryBuilder1.MetadataTreeOptions.SortingType = ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType.Alphabetical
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
        Me.QueryBuilder1.QueryStructureTreeOptions.BackColor = System.Drawing.SystemColors.Window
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
        Me.QueryBuilder1.Size = New System.Drawing.Size(786, 275)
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
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.GridEXResultsQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainerBottom.Panel2Collapsed = True
        Me.SplitContainerBottom.Size = New System.Drawing.Size(786, 261)
        Me.SplitContainerBottom.SplitterDistance = 74
        Me.SplitContainerBottom.SplitterWidth = 10
        Me.SplitContainerBottom.TabIndex = 6
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Draft
        Me.SyntaxEditorControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SyntaxEditorControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEditorControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.SyntaxEditorControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SyntaxEditorControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.SyntaxEditorControl1.MenuManager = Me.RibbonControl
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
    End Sub

End Class
