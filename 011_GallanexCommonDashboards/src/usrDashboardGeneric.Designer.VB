<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class usrDashboardGeneric
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrDashboardGeneric))
        Dim PivotGridStyleFormatCondition1 As DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition = New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        Dim PivotGridGroup1 As DevExpress.XtraPivotGrid.PivotGridGroup = New DevExpress.XtraPivotGrid.PivotGridGroup
        Me.ChartControl1 = New DevExpress.XtraCharts.ChartControl
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuPvtNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuPvtDropDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDropDown")
        Me.mnupvtSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnupvtDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPvtDesigner1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesigner")
        Me.mnuPvtFields1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFields")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPvtPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuPvtExport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPvtToolbar1 = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.mnuPvtRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuSave = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.mnuDropDown = New Janus.Windows.UI.CommandBars.UICommand("mnuDropDown")
        Me.mnuDesigner = New Janus.Windows.UI.CommandBars.UICommand("mnuDesigner")
        Me.mnuFields = New Janus.Windows.UI.CommandBars.UICommand("mnuFields")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuExport = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuToolbar = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.mnuRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuOpen")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuPvtPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuPvtExport2 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPvtRefresh2 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuChartDesigner1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesigner")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebarDashGeneric = New Janus.Windows.UI.CommandBars.UIRebar
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl
        Me.PivotGridField2 = New DevExpress.XtraPivotGrid.PivotGridField
        Me.PivotGridField1 = New DevExpress.XtraPivotGrid.PivotGridField
        Me.PivotGridField3 = New DevExpress.XtraPivotGrid.PivotGridField
        Me.GuageControl1 = New DevExpress.XtraGauges.Win.GaugeControl
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.CircularGauge1 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
        Me.ArcScaleBackgroundLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.ArcScaleEffectLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent
        Me.ArcScaleNeedleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarDashGeneric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarDashGeneric.SuspendLayout()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleEffectLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChartControl1
        '
        Me.ChartControl1.AppearanceNameSerializable = "Gray"
        Me.ChartControl1.Location = New System.Drawing.Point(2, 51)
        Me.ChartControl1.Name = "ChartControl1"
        Me.ChartControl1.PaletteName = "The Trees"
        Me.ChartControl1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        SideBySideBarSeriesLabel1.LineVisible = True
        Me.ChartControl1.SeriesTemplate.Label = SideBySideBarSeriesLabel1
        Me.ChartControl1.Size = New System.Drawing.Size(297, 200)
        Me.ChartControl1.TabIndex = 30
        Me.ChartControl1.Visible = False
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew, Me.mnuSave, Me.mnuDuplicate, Me.mnuDropDown, Me.mnuDesigner, Me.mnuFields, Me.mnuPrint, Me.mnuExport, Me.mnuToolbar, Me.mnuRefresh, Me.mnuOpen})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("b5961da3-5a69-40ec-a369-53186075a9dd")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebarDashGeneric
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 274)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(573, 0)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuPvtNew1, Me.mnuPvtDropDown1, Me.mnupvtSave1, Me.mnupvtDuplicate1, Me.Separator1, Me.mnuPvtDesigner1, Me.mnuPvtFields1, Me.Separator2, Me.mnuPvtPrint1, Me.mnuPvtExport1, Me.Separator3, Me.mnuPvtToolbar1, Me.mnuPvtRefresh1})
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.Key = "UiCommandBarPivot"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(910, 28)
        Me.UiCommandBar1.Text = "UiCommandBarPivot"
        Me.UiCommandBar1.Visible = False
        Me.UiCommandBar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'mnuPvtNew1
        '
        Me.mnuPvtNew1.Key = "mnuNew"
        Me.mnuPvtNew1.Name = "mnuPvtNew1"
        '
        'mnuPvtDropDown1
        '
        Me.mnuPvtDropDown1.Key = "mnuDropDown"
        Me.mnuPvtDropDown1.Name = "mnuPvtDropDown1"
        '
        'mnupvtSave1
        '
        Me.mnupvtSave1.Key = "mnuSave"
        Me.mnupvtSave1.Name = "mnupvtSave1"
        '
        'mnupvtDuplicate1
        '
        Me.mnupvtDuplicate1.Key = "mnuDuplicate"
        Me.mnupvtDuplicate1.Name = "mnupvtDuplicate1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuPvtDesigner1
        '
        Me.mnuPvtDesigner1.Key = "mnuDesigner"
        Me.mnuPvtDesigner1.Name = "mnuPvtDesigner1"
        '
        'mnuPvtFields1
        '
        Me.mnuPvtFields1.Key = "mnuFields"
        Me.mnuPvtFields1.Name = "mnuPvtFields1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuPvtPrint1
        '
        Me.mnuPvtPrint1.Key = "mnuPrint"
        Me.mnuPvtPrint1.Name = "mnuPvtPrint1"
        '
        'mnuPvtExport1
        '
        Me.mnuPvtExport1.Key = "mnuExport"
        Me.mnuPvtExport1.Name = "mnuPvtExport1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuPvtToolbar1
        '
        Me.mnuPvtToolbar1.Key = "mnuToolbar"
        Me.mnuPvtToolbar1.Name = "mnuPvtToolbar1"
        '
        'mnuPvtRefresh1
        '
        Me.mnuPvtRefresh1.Key = "mnuRefresh"
        Me.mnuPvtRefresh1.Name = "mnuPvtRefresh1"
        '
        'mnuNew
        '
        Me.mnuNew.ImageKey = "Chart.png"
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        '
        'mnuSave
        '
        Me.mnuSave.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ButtonText
        Me.mnuSave.ImageKey = "Save.bmp"
        Me.mnuSave.Key = "mnuSave"
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        '
        'mnuDuplicate
        '
        Me.mnuDuplicate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ButtonText
        Me.mnuDuplicate.ImageKey = "Copy.bmp"
        Me.mnuDuplicate.Key = "mnuDuplicate"
        Me.mnuDuplicate.Name = "mnuDuplicate"
        Me.mnuDuplicate.Text = "Duplicate"
        Me.mnuDuplicate.ToolTipText = "Duplicate Pivot Table"
        '
        'mnuDropDown
        '
        Me.mnuDropDown.CommandType = Janus.Windows.UI.CommandBars.CommandType.DropDown
        Me.mnuDropDown.ImageKey = "OpenFolder.jpg"
        Me.mnuDropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuDropDown.Key = "mnuDropDown"
        Me.mnuDropDown.Name = "mnuDropDown"
        Me.mnuDropDown.Text = "Open"
        '
        'mnuDesigner
        '
        Me.mnuDesigner.ImageKey = "Designer.bmp"
        Me.mnuDesigner.Key = "mnuDesigner"
        Me.mnuDesigner.Name = "mnuDesigner"
        Me.mnuDesigner.Text = "Design..."
        '
        'mnuFields
        '
        Me.mnuFields.ImageKey = "Layouts.bmp"
        Me.mnuFields.Key = "mnuFields"
        Me.mnuFields.Name = "mnuFields"
        Me.mnuFields.Text = "Fields"
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "Print.bmp"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        '
        'mnuExport
        '
        Me.mnuExport.ImageKey = "Export.bmp"
        Me.mnuExport.Key = "mnuExport"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export"
        '
        'mnuToolbar
        '
        Me.mnuToolbar.ImageKey = "BestFitAll.bmp"
        Me.mnuToolbar.Key = "mnuToolbar"
        Me.mnuToolbar.Name = "mnuToolbar"
        Me.mnuToolbar.Text = "Toolbar"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.ImageKey = "Refresh.bmp"
        Me.mnuRefresh.Key = "mnuRefresh"
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuOpen
        '
        Me.mnuOpen.Key = "mnuOpen"
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "Open"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuPvtPrint2, Me.mnuPvtExport2, Me.Separator6, Me.mnuPvtRefresh2, Me.mnuChartDesigner1})
        Me.UiContextMenu1.Key = "ContextMenuPivot"
        '
        'mnuPvtPrint2
        '
        Me.mnuPvtPrint2.Key = "mnuPrint"
        Me.mnuPvtPrint2.Name = "mnuPvtPrint2"
        Me.mnuPvtPrint2.Text = "Print..."
        '
        'mnuPvtExport2
        '
        Me.mnuPvtExport2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ComboBox
        Me.mnuPvtExport2.Key = "mnuExport"
        Me.mnuPvtExport2.Name = "mnuPvtExport2"
        Me.mnuPvtExport2.Text = "Export To..."
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuPvtRefresh2
        '
        Me.mnuPvtRefresh2.Key = "mnuRefresh"
        Me.mnuPvtRefresh2.Name = "mnuPvtRefresh2"
        '
        'mnuChartDesigner1
        '
        Me.mnuChartDesigner1.Key = "mnuDesigner"
        Me.mnuChartDesigner1.Name = "mnuChartDesigner1"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "Help.bmp")
        Me.imgMenu.Images.SetKeyName(1, "About.bmp")
        Me.imgMenu.Images.SetKeyName(2, "Delete.jpg")
        Me.imgMenu.Images.SetKeyName(3, "General.bmp")
        Me.imgMenu.Images.SetKeyName(4, "Columns.bmp")
        Me.imgMenu.Images.SetKeyName(5, "ColorPaintBrush.bmp")
        Me.imgMenu.Images.SetKeyName(6, "Sort.bmp")
        Me.imgMenu.Images.SetKeyName(7, "Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(8, "Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(9, "Collapse.bmp")
        Me.imgMenu.Images.SetKeyName(10, "Expand.bmp")
        Me.imgMenu.Images.SetKeyName(11, "Groupby.bmp")
        Me.imgMenu.Images.SetKeyName(12, "Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(13, "Print.bmp")
        Me.imgMenu.Images.SetKeyName(14, "Call.bmp")
        Me.imgMenu.Images.SetKeyName(15, "Meeting.bmp")
        Me.imgMenu.Images.SetKeyName(16, "ToDo.bmp")
        Me.imgMenu.Images.SetKeyName(17, "ReAssign.bmp")
        Me.imgMenu.Images.SetKeyName(18, "Reschedule.bmp")
        Me.imgMenu.Images.SetKeyName(19, "Lookup.bmp")
        Me.imgMenu.Images.SetKeyName(20, "LookupReversed.bmp")
        Me.imgMenu.Images.SetKeyName(21, "Export.bmp")
        Me.imgMenu.Images.SetKeyName(22, "Export_Excel.bmp")
        Me.imgMenu.Images.SetKeyName(23, "Filter.bmp")
        Me.imgMenu.Images.SetKeyName(24, "CardStyle.bmp")
        Me.imgMenu.Images.SetKeyName(25, "BestFitAll.bmp")
        Me.imgMenu.Images.SetKeyName(26, "BestFitNoScroll.bmp")
        Me.imgMenu.Images.SetKeyName(27, "Pinned.bmp")
        Me.imgMenu.Images.SetKeyName(28, "QuerySave.bmp")
        Me.imgMenu.Images.SetKeyName(29, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(30, "Delete.bmp")
        Me.imgMenu.Images.SetKeyName(31, "new.bmp")
        Me.imgMenu.Images.SetKeyName(32, "Save.bmp")
        Me.imgMenu.Images.SetKeyName(33, "Edit.bmp")
        Me.imgMenu.Images.SetKeyName(34, "Clear.bmp")
        Me.imgMenu.Images.SetKeyName(35, "Document.bmp")
        Me.imgMenu.Images.SetKeyName(36, "Query.bmp")
        Me.imgMenu.Images.SetKeyName(37, "Designer.bmp")
        Me.imgMenu.Images.SetKeyName(38, "Layouts.bmp")
        Me.imgMenu.Images.SetKeyName(39, "OpenParent.bmp")
        Me.imgMenu.Images.SetKeyName(40, "NavBack.bmp")
        Me.imgMenu.Images.SetKeyName(41, "NavFirst.bmp")
        Me.imgMenu.Images.SetKeyName(42, "NavLast.bmp")
        Me.imgMenu.Images.SetKeyName(43, "NavNext.bmp")
        Me.imgMenu.Images.SetKeyName(44, "Details16.bmp")
        Me.imgMenu.Images.SetKeyName(45, "List16.bmp")
        Me.imgMenu.Images.SetKeyName(46, "Reports.bmp")
        Me.imgMenu.Images.SetKeyName(47, "TagMode.bmp")
        Me.imgMenu.Images.SetKeyName(48, "Both.bmp")
        Me.imgMenu.Images.SetKeyName(49, "Chart.png")
        Me.imgMenu.Images.SetKeyName(50, "PivotTable.png")
        Me.imgMenu.Images.SetKeyName(51, "OpenFolder.jpg")
        Me.imgMenu.Images.SetKeyName(52, "Copy.bmp")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 274)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(573, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 274)
        '
        'TopRebarDashGeneric
        '
        Me.TopRebarDashGeneric.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebarDashGeneric.CommandManager = Me.UiCommandManager1
        Me.TopRebarDashGeneric.Controls.Add(Me.UiCommandBar1)
        Me.TopRebarDashGeneric.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarDashGeneric.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarDashGeneric.Name = "TopRebarDashGeneric"
        Me.TopRebarDashGeneric.Size = New System.Drawing.Size(910, 28)
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.BackColor = System.Drawing.Color.White
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.DataHeaderArea.BackColor = System.Drawing.Color.White
        Me.PivotGridControl1.Appearance.DataHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.RowHeaderArea.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PivotGridControl1.Appearance.RowHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {Me.PivotGridField2, Me.PivotGridField1, Me.PivotGridField3})
        PivotGridStyleFormatCondition1.FieldName = ""
        Me.PivotGridControl1.FormatConditions.AddRange(New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition() {PivotGridStyleFormatCondition1})
        PivotGridGroup1.Hierarchy = Nothing
        Me.PivotGridControl1.Groups.AddRange(New DevExpress.XtraPivotGrid.PivotGridGroup() {PivotGridGroup1})
        Me.PivotGridControl1.Location = New System.Drawing.Point(328, 51)
        Me.PivotGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PivotGridControl1.Name = "PivotGridControl1"
        Me.PivotGridControl1.OptionsMenu.EnableFieldValueMenu = False
        Me.PivotGridControl1.OptionsMenu.EnableHeaderAreaMenu = False
        Me.PivotGridControl1.OptionsMenu.EnableHeaderMenu = False
        Me.PivotGridControl1.OptionsView.ShowFilterHeaders = False
        Me.PivotGridControl1.Size = New System.Drawing.Size(265, 200)
        Me.PivotGridControl1.TabIndex = 32
        Me.PivotGridControl1.Visible = False
        '
        'PivotGridField2
        '
        Me.PivotGridField2.AreaIndex = 1
        Me.PivotGridField2.Name = "PivotGridField2"
        '
        'PivotGridField1
        '
        Me.PivotGridField1.AreaIndex = 0
        Me.PivotGridField1.Name = "PivotGridField1"
        '
        'PivotGridField3
        '
        Me.PivotGridField3.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
        Me.PivotGridField3.AreaIndex = 0
        Me.PivotGridField3.Name = "PivotGridField3"
        '
        'GuageControl1
        '
        Me.GuageControl1.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.CircularGauge1})
        Me.GuageControl1.Location = New System.Drawing.Point(631, 51)
        Me.GuageControl1.Name = "GuageControl1"
        Me.GuageControl1.Size = New System.Drawing.Size(231, 189)
        Me.GuageControl1.TabIndex = 33
        Me.GuageControl1.Visible = False
        '
        'GridEX1 (the list components' grid, which usrDashboardGeneric's code names and no version of this designer held)
        '
        Me.GridEX1.Location = New System.Drawing.Point(2, 51)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(265, 200)
        Me.GridEX1.TabIndex = 34
        Me.GridEX1.Visible = False
        '
        'CircularGauge1
        '
        Me.CircularGauge1.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent() {Me.ArcScaleBackgroundLayerComponent1})
        Me.CircularGauge1.Bounds = New System.Drawing.Rectangle(6, 6, 219, 177)
        Me.CircularGauge1.EffectLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent() {Me.ArcScaleEffectLayerComponent1})
        Me.CircularGauge1.Name = "CircularGauge1"
        Me.CircularGauge1.Needles.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent() {Me.ArcScaleNeedleComponent1})
        Me.CircularGauge1.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {Me.ArcScaleComponent1})
        '
        'ArcScaleBackgroundLayerComponent1
        '
        Me.ArcScaleBackgroundLayerComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleBackgroundLayerComponent1.Name = "bg1"
        Me.ArcScaleBackgroundLayerComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularEighth25
        Me.ArcScaleBackgroundLayerComponent1.ZOrder = 1000
        '
        'ArcScaleComponent1
        '
        Me.ArcScaleComponent1.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent1.EndAngle = 60.0!
        Me.ArcScaleComponent1.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent1.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.Circular3
        Me.ArcScaleComponent1.MajorTickmark.TextOffset = 22.0!
        Me.ArcScaleComponent1.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.HorizontalUp
        Me.ArcScaleComponent1.MaxValue = 100.0!
        Me.ArcScaleComponent1.MinorTickCount = 4
        Me.ArcScaleComponent1.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.Circular2
        Me.ArcScaleComponent1.Name = "scale1"
        Me.ArcScaleComponent1.RadiusX = 83.0!
        Me.ArcScaleComponent1.RadiusY = 83.0!
        Me.ArcScaleComponent1.StartAngle = -240.0!
        '
        'ArcScaleEffectLayerComponent1
        '
        Me.ArcScaleEffectLayerComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleEffectLayerComponent1.Name = "effect1"
        Me.ArcScaleEffectLayerComponent1.ScaleCenterPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5!, 1.06!)
        Me.ArcScaleEffectLayerComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0.75]")
        Me.ArcScaleEffectLayerComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.EffectLayerShapeType.Type3
        Me.ArcScaleEffectLayerComponent1.Size = New System.Drawing.SizeF(235.0!, 110.0!)
        Me.ArcScaleEffectLayerComponent1.ZOrder = -1000
        '
        'ArcScaleNeedleComponent1
        '
        Me.ArcScaleNeedleComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleNeedleComponent1.EndOffset = -25.0!
        Me.ArcScaleNeedleComponent1.Name = "needle1"
        Me.ArcScaleNeedleComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.FullCircular1
        Me.ArcScaleNeedleComponent1.StartOffset = -21.0!
        Me.ArcScaleNeedleComponent1.ZOrder = -50
        '
        'usrDashboardGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEX1)
        Me.Controls.Add(Me.GuageControl1)
        Me.Controls.Add(Me.PivotGridControl1)
        Me.Controls.Add(Me.ChartControl1)
        Me.Controls.Add(Me.TopRebarDashGeneric)
        Me.Name = "usrDashboardGeneric"
        Me.Size = New System.Drawing.Size(910, 274)
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarDashGeneric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarDashGeneric.ResumeLayout(False)
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleEffectLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarDashGeneric As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuPvtNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtDropDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnupvtSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnupvtDuplicate1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtDesigner1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtFields1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtExport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtToolbar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesigner As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFields As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuToolbar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuPvtPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtExport2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPvtRefresh2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuChartDesigner1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents PivotGridField1 As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PivotGridField2 As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents GuageControl1 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents CircularGauge1 As DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
    Private WithEvents ArcScaleBackgroundLayerComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
    Private WithEvents ArcScaleComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Private WithEvents ArcScaleEffectLayerComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent
    Private WithEvents ArcScaleNeedleComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
    Friend WithEvents PivotGridField3 As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX

End Class
