Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim XRDesignPanelListener1 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener2 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener3 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener4 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener5 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener6 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener7 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener8 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener9 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener19 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener20 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener21 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener22 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener23 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener24 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener25 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener26 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener27 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim barInfo1 As DevExpress.XtraReports.UserDesigner.BarInfo = New DevExpress.XtraReports.UserDesigner.BarInfo()
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem26)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem27)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
        superToolTip1.FixedTooltipWidth = True
        toolTipTitleItem1.Text = "Page Setup"
        toolTipItem1.Appearance.Image = DirectCast(resources.GetObject("resource.Image"), System.Drawing.Image)
        toolTipItem1.Appearance.Options.UseImage = True
        toolTipItem1.Image = DirectCast(resources.GetObject("ToolTipItem107.Image"), System.Drawing.Image)
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Show the Page Setup dialog."
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.MaxWidth = 318
        Me.PrintPreviewRibbonPageGroup3.SuperTip = superToolTip1
        Me.PrintPreviewRibbonPageGroup3.Text = "Page Setup"
        Me.PrintPreviewRibbonPageGroup4.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup4.Glyph = DirectCast(resources.GetObject("PrintPreviewRibbonPageGroup4.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem3)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem1)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem16, True)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem17)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem18)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem19)
        Me.PrintPreviewRibbonPageGroup4.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Navigation
        Me.PrintPreviewRibbonPageGroup4.Name = "PrintPreviewRibbonPageGroup4"
        Me.PrintPreviewRibbonPageGroup4.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup4.Text = "Navigation"
        Me.PrintPreviewRibbonPageGroup5.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup5.Glyph = DirectCast(resources.GetObject("PrintPreviewRibbonPageGroup5.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem10)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem11)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem12)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem20)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem13)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem15)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem14)
        Me.PrintPreviewRibbonPageGroup5.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Zoom
        Me.PrintPreviewRibbonPageGroup5.Name = "PrintPreviewRibbonPageGroup5"
        Me.PrintPreviewRibbonPageGroup5.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup5.Text = "Zoom"
        Me.PrintPreviewRibbonPageGroup6.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup6.Glyph = DirectCast(resources.GetObject("PrintPreviewRibbonPageGroup6.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem21)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem22)
        Me.PrintPreviewRibbonPageGroup6.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Background
        Me.PrintPreviewRibbonPageGroup6.Name = "PrintPreviewRibbonPageGroup6"
        Me.PrintPreviewRibbonPageGroup6.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup6.Text = "Page Background"
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup7.Glyph = DirectCast(resources.GetObject("PrintPreviewRibbonPageGroup7.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem25, True)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.[Export]
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup7.Text = "Export"
        XRDesignPanelListener1.DesignControl = Me.XrDesignRibbonController1
        XRDesignPanelListener2.DesignControl = Me.XrDesignDockManager1
        XRDesignPanelListener3.DesignControl = Me.FieldListDockPanel1
        XRDesignPanelListener4.DesignControl = Me.PropertyGridDockPanel1
        XRDesignPanelListener5.DesignControl = Me.ReportExplorerDockPanel1
        XRDesignPanelListener6.DesignControl = Me.ToolBoxDockPanel1
        XRDesignPanelListener7.DesignControl = Me.GroupAndSortDockPanel1
        XRDesignPanelListener8.DesignControl = Me.ErrorListDockPanel1
        XRDesignPanelListener9.DesignControl = Me.XrDesignBarManager1
        Me.XrDesignMdiController1.DesignPanelListeners.AddRange(New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener() {XRDesignPanelListener1, XRDesignPanelListener2, XRDesignPanelListener3, XRDesignPanelListener4, XRDesignPanelListener5, XRDesignPanelListener6, XRDesignPanelListener7, XRDesignPanelListener8, XRDesignPanelListener9})
        Me.XrDesignMdiController1.Form = Me
        Me.XrDesignMdiController1.XtraTabbedMdiManager = Me.XtraTabbedMdiManager1
        Me.XrDesignPanel1.Location = New System.Drawing.Point(53, 245)
        Me.XrDesignPanel1.Name = "XrDesignPanel1"
        Me.XrDesignPanel1.Size = New System.Drawing.Size(200, 100)
        Me.XrDesignPanel1.TabIndex = 7
        XRDesignPanelListener19.DesignControl = Me.XrDesignRibbonController1
        XRDesignPanelListener20.DesignControl = Me.XrDesignDockManager1
        XRDesignPanelListener21.DesignControl = Me.FieldListDockPanel1
        XRDesignPanelListener22.DesignControl = Me.PropertyGridDockPanel1
        XRDesignPanelListener23.DesignControl = Me.ReportExplorerDockPanel1
        XRDesignPanelListener24.DesignControl = Me.ToolBoxDockPanel1
        XRDesignPanelListener25.DesignControl = Me.GroupAndSortDockPanel1
        XRDesignPanelListener26.DesignControl = Me.ErrorListDockPanel1
        XRDesignPanelListener27.DesignControl = Me.XrDesignBarManager1
        Me.XrDesignMdiController2.DesignPanelListeners.AddRange(New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener() {XRDesignPanelListener19, XRDesignPanelListener20, XRDesignPanelListener21, XRDesignPanelListener22, XRDesignPanelListener23, XRDesignPanelListener24, XRDesignPanelListener25, XRDesignPanelListener26, XRDesignPanelListener27})
        Me.XrDesignMdiController2.Form = Me
        Me.XrDesignMdiController2.XtraTabbedMdiManager = Me.XtraTabbedMdiManager1
        Me.XrDesignDockManager1.Form = Me
        Me.XrDesignDockManager1.ImageStream = DirectCast(resources.GetObject("XrDesignDockManager1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.XrDesignDockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.panelContainer1, Me.ToolBoxDockPanel1, Me.panelContainer3})
        Me.XrDesignDockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        Me.XrDesignDockManager1.XRDesignPanel = Me.XrDesignPanel1
        Me.FieldListDockPanel1.Controls.Add(Me.FieldListDockPanel1_Container)
        Me.FieldListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.FieldListDockPanel1.ID = New System.Guid("faf69838-a93f-4114-83e8-d0d09cc5ce95")
        Me.FieldListDockPanel1.ImageIndex = 0
        Me.FieldListDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.FieldListDockPanel1.Name = "FieldListDockPanel1"
        Me.FieldListDockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.FieldListDockPanel1.Size = New System.Drawing.Size(242, 0)
        Me.FieldListDockPanel1.Text = "Field List"
        Me.FieldListDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.FieldListDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.FieldListDockPanel1_Container.Name = "FieldListDockPanel1_Container"
        Me.FieldListDockPanel1_Container.Size = New System.Drawing.Size(242, 0)
        Me.FieldListDockPanel1_Container.TabIndex = 0
        Me.PropertyGridDockPanel1.Controls.Add(Me.PropertyGridDockPanel1_Container)
        Me.PropertyGridDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.PropertyGridDockPanel1.ID = New System.Guid("b38d12c3-cd06-4dec-b93d-63a0088e495a")
        Me.PropertyGridDockPanel1.ImageIndex = 2
        Me.PropertyGridDockPanel1.Location = New System.Drawing.Point(0, 45)
        Me.PropertyGridDockPanel1.Name = "PropertyGridDockPanel1"
        Me.PropertyGridDockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.PropertyGridDockPanel1.Size = New System.Drawing.Size(250, 45)
        Me.PropertyGridDockPanel1.Text = "Property Grid"
        Me.PropertyGridDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.PropertyGridDockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.PropertyGridDockPanel1_Container.Name = "PropertyGridDockPanel1_Container"
        Me.PropertyGridDockPanel1_Container.Size = New System.Drawing.Size(242, 18)
        Me.PropertyGridDockPanel1_Container.TabIndex = 0
        Me.ReportExplorerDockPanel1.Controls.Add(Me.ReportExplorerDockPanel1_Container)
        Me.ReportExplorerDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ReportExplorerDockPanel1.ID = New System.Guid("fb3ec6cc-3b9b-4b9c-91cf-cff78c1edbf1")
        Me.ReportExplorerDockPanel1.ImageIndex = 3
        Me.ReportExplorerDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ReportExplorerDockPanel1.Name = "ReportExplorerDockPanel1"
        Me.ReportExplorerDockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.ReportExplorerDockPanel1.Size = New System.Drawing.Size(242, 0)
        Me.ReportExplorerDockPanel1.Text = "Report Explorer"
        Me.ReportExplorerDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.ReportExplorerDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ReportExplorerDockPanel1_Container.Name = "ReportExplorerDockPanel1_Container"
        Me.ReportExplorerDockPanel1_Container.Size = New System.Drawing.Size(242, 0)
        Me.ReportExplorerDockPanel1_Container.TabIndex = 0
        Me.ToolBoxDockPanel1.Controls.Add(Me.ToolBoxDockPanel1_Container)
        Me.ToolBoxDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.ToolBoxDockPanel1.ID = New System.Guid("161a5a1a-d9b9-4f06-9ac4-d0c3e507c54f")
        Me.ToolBoxDockPanel1.ImageIndex = 4
        Me.ToolBoxDockPanel1.Location = New System.Drawing.Point(29, 229)
        Me.ToolBoxDockPanel1.Name = "ToolBoxDockPanel1"
        Me.ToolBoxDockPanel1.OriginalSize = New System.Drawing.Size(165, 200)
        Me.ToolBoxDockPanel1.Size = New System.Drawing.Size(165, 90)
        Me.ToolBoxDockPanel1.Text = "Tool Box"
        Me.ToolBoxDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.ToolBoxDockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.ToolBoxDockPanel1_Container.Name = "ToolBoxDockPanel1_Container"
        Me.ToolBoxDockPanel1_Container.Size = New System.Drawing.Size(157, 63)
        Me.ToolBoxDockPanel1_Container.TabIndex = 0
        Me.GroupAndSortDockPanel1.Controls.Add(Me.GroupAndSortDockPanel1_Container)
        Me.GroupAndSortDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.GroupAndSortDockPanel1.ID = New System.Guid("4bab159e-c495-4d67-87dc-f4e895da443e")
        Me.GroupAndSortDockPanel1.ImageIndex = 1
        Me.GroupAndSortDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.GroupAndSortDockPanel1.Name = "GroupAndSortDockPanel1"
        Me.GroupAndSortDockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.GroupAndSortDockPanel1.Size = New System.Drawing.Size(255, 35)
        Me.GroupAndSortDockPanel1.Text = "Group and Sort"
        Me.GroupAndSortDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.GroupAndSortDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.GroupAndSortDockPanel1_Container.Name = "GroupAndSortDockPanel1_Container"
        Me.GroupAndSortDockPanel1_Container.Size = New System.Drawing.Size(255, 35)
        Me.GroupAndSortDockPanel1_Container.TabIndex = 0
        Me.ErrorListDockPanel1.Controls.Add(Me.ErrorListDockPanel1_Container)
        Me.ErrorListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.ErrorListDockPanel1.ID = New System.Guid("5a9a01fd-6e95-4e81-a8c4-ac63153d7488")
        Me.ErrorListDockPanel1.ImageIndex = 5
        Me.ErrorListDockPanel1.Location = New System.Drawing.Point(4, 23)
        Me.ErrorListDockPanel1.Name = "ErrorListDockPanel1"
        Me.ErrorListDockPanel1.OriginalSize = New System.Drawing.Size(200, 160)
        Me.ErrorListDockPanel1.Size = New System.Drawing.Size(255, 35)
        Me.ErrorListDockPanel1.Text = "Scripts Errors"
        Me.ErrorListDockPanel1.XRDesignPanel = Me.XrDesignPanel1
        Me.ErrorListDockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.ErrorListDockPanel1_Container.Name = "ErrorListDockPanel1_Container"
        Me.ErrorListDockPanel1_Container.Size = New System.Drawing.Size(255, 35)
        Me.ErrorListDockPanel1_Container.TabIndex = 0
        Me.panelContainer1.Controls.Add(Me.panelContainer2)
        Me.panelContainer1.Controls.Add(Me.PropertyGridDockPanel1)
        Me.panelContainer1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer1.ID = New System.Guid("e4ac9f48-11d5-4431-a041-efe10fde0b74")
        Me.panelContainer1.Location = New System.Drawing.Point(457, 229)
        Me.panelContainer1.Name = "panelContainer1"
        Me.panelContainer1.OriginalSize = New System.Drawing.Size(250, 200)
        Me.panelContainer1.Size = New System.Drawing.Size(250, 90)
        Me.panelContainer1.Text = "panelContainer1"
        Me.panelContainer2.ActiveChild = Me.ReportExplorerDockPanel1
        Me.panelContainer2.Controls.Add(Me.ReportExplorerDockPanel1)
        Me.panelContainer2.Controls.Add(Me.FieldListDockPanel1)
        Me.panelContainer2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.panelContainer2.ID = New System.Guid("91624467-aa97-482e-a46c-f3be2d72a490")
        Me.panelContainer2.ImageIndex = 3
        Me.panelContainer2.Location = New System.Drawing.Point(0, 0)
        Me.panelContainer2.Name = "panelContainer2"
        Me.panelContainer2.OriginalSize = New System.Drawing.Size(200, 200)
        Me.panelContainer2.Size = New System.Drawing.Size(250, 45)
        Me.panelContainer2.Tabbed = True
        Me.panelContainer2.Text = "panelContainer2"
        Me.panelContainer3.ActiveChild = Me.GroupAndSortDockPanel1
        Me.panelContainer3.Controls.Add(Me.GroupAndSortDockPanel1)
        Me.panelContainer3.Controls.Add(Me.ErrorListDockPanel1)
        Me.panelContainer3.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.panelContainer3.ID = New System.Guid("9d7253d1-2612-4c0b-b372-07648e444599")
        Me.panelContainer3.ImageIndex = 1
        Me.panelContainer3.Location = New System.Drawing.Point(194, 229)
        Me.panelContainer3.Name = "panelContainer3"
        Me.panelContainer3.OriginalSize = New System.Drawing.Size(200, 160)
        Me.panelContainer3.Size = New System.Drawing.Size(263, 90)
        Me.panelContainer3.Tabbed = True
        Me.panelContainer3.Text = "panelContainer3"
        barInfo1.Bar = Me.Bar2
        barInfo1.ToolboxType = DevExpress.XtraReports.UserDesigner.ToolboxType.Standard
        Me.XrDesignBarManager1.BarInfos.AddRange(New DevExpress.XtraReports.UserDesigner.BarInfo() {barInfo1})
        Me.XrDesignBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.DesignBar1, Me.DesignBar2, Me.DesignBar3, Me.DesignBar4, Me.DesignBar5, Me.Bar1, Me.Bar2})
        Me.XrDesignBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.XrDesignBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.XrDesignBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.XrDesignBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.XrDesignBarManager1.DockManager = Me.XrDesignDockManager1
        Me.XrDesignBarManager1.FontNameBox = Me.RecentlyUsedItemsComboBox2
        Me.XrDesignBarManager1.FontNameEdit = Me.BarEditItem3
        Me.XrDesignBarManager1.FontSizeBox = Me.DesignRepositoryItemComboBox2
        Me.XrDesignBarManager1.FontSizeEdit = Me.BarEditItem4
        Me.XrDesignBarManager1.Form = Me
        Me.XrDesignBarManager1.FormattingToolbar = Me.DesignBar3
        Me.XrDesignBarManager1.HintStaticItem = Me.BarStaticItem2
        Me.XrDesignBarManager1.ImageStream = DirectCast(resources.GetObject("XrDesignBarManager1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.XrDesignBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarEditItem3, Me.BarEditItem4, Me.CommandBarItem54, Me.CommandBarItem55, Me.CommandBarItem56, Me.CommandColorBarItem3, Me.CommandColorBarItem4, Me.CommandBarItem57, Me.CommandBarItem58, Me.CommandBarItem59, Me.CommandBarItem60, Me.CommandBarItem61, Me.CommandBarItem62, Me.CommandBarItem63, Me.CommandBarItem64, Me.CommandBarItem65, Me.CommandBarItem66, Me.CommandBarItem67, Me.CommandBarItem68, Me.CommandBarItem69, Me.CommandBarItem70, Me.CommandBarItem71, Me.CommandBarItem72, Me.CommandBarItem73, Me.CommandBarItem74, Me.CommandBarItem75, Me.CommandBarItem76, Me.CommandBarItem77, Me.CommandBarItem78, Me.CommandBarItem79, Me.CommandBarItem80, Me.CommandBarItem81, Me.CommandBarItem82, Me.CommandBarItem83, Me.CommandBarItem84, Me.CommandBarItem85, Me.CommandBarItem86, Me.CommandBarItem87, Me.CommandBarItem88, Me.CommandBarItem89, Me.CommandBarItem90, Me.CommandBarItem91, Me.BarStaticItem2, Me.BarSubItem1, Me.BarSubItem2, Me.BarSubItem3, Me.BarReportTabButtonsListItem1, Me.BarSubItem4, Me.XrBarToolbarsListItem1, Me.BarSubItem5, Me.BarDockPanelsListItem2, Me.BarSubItem6, Me.BarSubItem7, Me.BarSubItem8, Me.BarSubItem9, Me.BarSubItem10, Me.BarSubItem11, Me.BarSubItem12, Me.BarSubItem13, Me.BarSubItem14, Me.CommandBarItem92, Me.CommandBarItem93, Me.CommandBarItem94, Me.CommandBarItem95, Me.CommandBarItem96, Me.CommandBarItem97, Me.BarSubItem15, Me.CommandBarCheckItem1, Me.CommandBarItem98, Me.CommandBarItem99, Me.CommandBarItem100, Me.BarMdiChildrenListItem1, Me.CommandBarItem101, Me.CommandBarItem102, Me.XrZoomBarEditItem1, Me.CommandBarItem103})
        Me.XrDesignBarManager1.LayoutToolbar = Me.DesignBar4
        Me.XrDesignBarManager1.MainMenu = Me.DesignBar1
        Me.XrDesignBarManager1.MaxItemId = 76
        Me.XrDesignBarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RecentlyUsedItemsComboBox2, Me.DesignRepositoryItemComboBox2, Me.DesignRepositoryItemComboBox3})
        Me.XrDesignBarManager1.StatusBar = Me.DesignBar5
        Me.XrDesignBarManager1.Toolbar = Me.DesignBar2
        Me.XrDesignBarManager1.TransparentEditors = True
        Me.XrDesignBarManager1.Updates.AddRange(New String() {"Toolbox"})
        Me.XrDesignBarManager1.XRDesignPanel = Me.XrDesignPanel1
        Me.XrDesignBarManager1.ZoomItem = Me.XrZoomBarEditItem1
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(707, 84)
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 346)
        Me.barDockControlBottom.Size = New System.Drawing.Size(707, 25)
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 84)
        Me.barDockControlLeft.Size = New System.Drawing.Size(29, 262)
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(707, 84)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 262)
        Me.DesignBar1.BarName = "Main Menu"
        Me.DesignBar1.DockCol = 0
        Me.DesignBar1.DockRow = 0
        Me.DesignBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.DesignBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem15)})
        Me.DesignBar1.OptionsBar.MultiLine = True
        Me.DesignBar1.OptionsBar.UseWholeRow = True
        Me.DesignBar1.Text = "Main Menu"
        Me.DesignBar2.BarName = "Toolbar"
        Me.DesignBar2.DockCol = 0
        Me.DesignBar2.DockRow = 1
        Me.DesignBar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.DesignBar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem84), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem85), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem86), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem97), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem87, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem88), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem89), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem90, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem91)})
        Me.DesignBar2.Text = "Toolbar"
        Me.DesignBar3.BarName = "Formatting Toolbar"
        Me.DesignBar3.DockCol = 1
        Me.DesignBar3.DockRow = 1
        Me.DesignBar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.DesignBar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem54), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem55), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem56), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandColorBarItem3, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandColorBarItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem57, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem58), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem59), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem60)})
        Me.DesignBar3.Text = "Formatting Toolbar"
        Me.DesignBar4.BarName = "Layout Toolbar"
        Me.DesignBar4.DockCol = 0
        Me.DesignBar4.DockRow = 2
        Me.DesignBar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.DesignBar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem61), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem62, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem63), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem64), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem65, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem66), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem67), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem68, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem69), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem70), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem71), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem72, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem73), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem74), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem75), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem76, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem77), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem78), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem79), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem80, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem81), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem82, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem83)})
        Me.DesignBar4.Text = "Layout Toolbar"
        Me.DesignBar5.BarName = "Status Bar"
        Me.DesignBar5.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.DesignBar5.DockCol = 0
        Me.DesignBar5.DockRow = 0
        Me.DesignBar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.DesignBar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2)})
        Me.DesignBar5.OptionsBar.AllowQuickCustomization = False
        Me.DesignBar5.OptionsBar.DrawDragBorder = False
        Me.DesignBar5.OptionsBar.UseWholeRow = True
        Me.DesignBar5.Text = "Status Bar"
        Me.RecentlyUsedItemsComboBox2.AutoHeight = False
        Me.RecentlyUsedItemsComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RecentlyUsedItemsComboBox2.DropDownRows = 12
        Me.RecentlyUsedItemsComboBox2.Name = "RecentlyUsedItemsComboBox2"
        Me.RecentlyUsedItemsComboBox2.UseParentBackground = True
        Me.DesignRepositoryItemComboBox2.AutoHeight = False
        Me.DesignRepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DesignRepositoryItemComboBox2.Name = "DesignRepositoryItemComboBox2"
        Me.DesignRepositoryItemComboBox2.UseParentBackground = True
        Me.BarEditItem3.Caption = "Font Name"
        Me.BarEditItem3.Edit = Me.RecentlyUsedItemsComboBox2
        Me.BarEditItem3.Hint = "Font Name"
        Me.BarEditItem3.Id = 0
        Me.BarEditItem3.Name = "BarEditItem3"
        Me.BarEditItem3.Width = 120
        Me.BarEditItem4.Caption = "Font Size"
        Me.BarEditItem4.Edit = Me.DesignRepositoryItemComboBox2
        Me.BarEditItem4.Hint = "Font Size"
        Me.BarEditItem4.Id = 1
        Me.BarEditItem4.Name = "BarEditItem4"
        Me.BarEditItem4.Width = 55
        Me.CommandBarItem54.Caption = "&Bold"
        Me.CommandBarItem54.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontBold
        Me.CommandBarItem54.Enabled = False
        Me.CommandBarItem54.Hint = "Make the font bold"
        Me.CommandBarItem54.Id = 2
        Me.CommandBarItem54.ImageIndex = 0
        Me.CommandBarItem54.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.CommandBarItem54.Name = "CommandBarItem54"
        Me.CommandBarItem55.Caption = "&Italic"
        Me.CommandBarItem55.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontItalic
        Me.CommandBarItem55.Enabled = False
        Me.CommandBarItem55.Hint = "Make the font italic"
        Me.CommandBarItem55.Id = 3
        Me.CommandBarItem55.ImageIndex = 1
        Me.CommandBarItem55.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        Me.CommandBarItem55.Name = "CommandBarItem55"
        Me.CommandBarItem56.Caption = "&Underline"
        Me.CommandBarItem56.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontUnderline
        Me.CommandBarItem56.Enabled = False
        Me.CommandBarItem56.Hint = "Underline the font"
        Me.CommandBarItem56.Id = 4
        Me.CommandBarItem56.ImageIndex = 2
        Me.CommandBarItem56.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.CommandBarItem56.Name = "CommandBarItem56"
        Me.CommandColorBarItem3.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem3.Caption = "For&eground Color"
        Me.CommandColorBarItem3.CloseSubMenuOnClick = False
        Me.CommandColorBarItem3.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ForeColor
        Me.CommandColorBarItem3.Enabled = False
        Me.CommandColorBarItem3.Glyph = DirectCast(resources.GetObject("CommandColorBarItem3.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem3.Hint = "Set the foreground color of the control"
        Me.CommandColorBarItem3.Id = 5
        Me.CommandColorBarItem3.Name = "CommandColorBarItem3"
        Me.CommandColorBarItem4.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem4.Caption = "Bac&kground Color"
        Me.CommandColorBarItem4.CloseSubMenuOnClick = False
        Me.CommandColorBarItem4.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BackColor
        Me.CommandColorBarItem4.Enabled = False
        Me.CommandColorBarItem4.Glyph = DirectCast(resources.GetObject("CommandColorBarItem4.Glyph"), System.Drawing.Image)
    End Sub

End Class
