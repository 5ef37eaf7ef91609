<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrChartGeneric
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrChartGeneric))
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel2 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim SideBySideBarSeriesLabel3 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Me.UiCommandManagerChart = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiToolbarChart = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnuNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuDesign1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuLayoutDropDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.mnuDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuSave = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.mnuDesign = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuToolbar = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.mnuExport = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuOpen")
        Me.mnuLayoutDropDown = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.Command0 = New Janus.Windows.UI.CommandBars.UICommand("Command0")
        Me.ContextMenuChart = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuOpen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpen")
        Me.mnuDesign2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuSave2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuDuplicate2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuExport2 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuToolbar2 = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebarChart = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.ChartControl1 = New DevExpress.XtraCharts.ChartControl()
        CType(Me.UiCommandManagerChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiToolbarChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarChart.SuspendLayout()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiCommandManagerChart
        '
        Me.UiCommandManagerChart.BottomRebar = Me.BottomRebar1
        Me.UiCommandManagerChart.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarChart})
        Me.UiCommandManagerChart.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew, Me.mnuSave, Me.mnuDuplicate, Me.mnuDesign, Me.mnuPrint, Me.mnuToolbar, Me.mnuExport, Me.mnuOpen, Me.mnuLayoutDropDown, Me.Command0})
        Me.UiCommandManagerChart.ContainerControl = Me
        Me.UiCommandManagerChart.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuChart})
        Me.UiCommandManagerChart.EditContextMenu.Key = ""
        Me.UiCommandManagerChart.Id = New System.Guid("942dccc3-33f3-425f-abf0-a3ff38ae31e2")
        Me.UiCommandManagerChart.ImageList = Me.imgMenu
        Me.UiCommandManagerChart.LeftRebar = Me.LeftRebar1
        Me.UiCommandManagerChart.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.White
        Me.UiCommandManagerChart.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManagerChart.RightRebar = Me.RightRebar1
        Me.UiCommandManagerChart.TopRebar = Me.TopRebarChart
        Me.UiCommandManagerChart.VisualStyle = CType(7, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManagerChart
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 301)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(751, 0)
        '
        'UiToolbarChart
        '
        Me.UiToolbarChart.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarChart.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarChart.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarChart.CommandManager = Me.UiCommandManagerChart
        Me.UiToolbarChart.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew1, Me.mnuDesign1, Me.mnuLayoutDropDown1, Me.mnuDuplicate1, Me.Separator3, Me.mnuExport1, Me.mnuPrint1})
        Me.UiToolbarChart.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.UiToolbarChart.FullRow = True
        Me.UiToolbarChart.Key = "UiToolbarChart"
        Me.UiToolbarChart.Location = New System.Drawing.Point(0, 0)
        Me.UiToolbarChart.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiToolbarChart.Name = "UiToolbarChart"
        Me.UiToolbarChart.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.White
        Me.UiToolbarChart.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UiToolbarChart.RowIndex = 0
        Me.UiToolbarChart.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarChart.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarChart.Size = New System.Drawing.Size(751, 28)
        Me.UiToolbarChart.Text = "Chart Toolbar"
        Me.UiToolbarChart.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'mnuNew1
        '
        Me.mnuNew1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNew1.ImageKey = "tb_New.png"
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        '
        'mnuDesign1
        '
        Me.mnuDesign1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuDesign1.ImageKey = "tb_Chart.png"
        Me.mnuDesign1.Key = "mnuDesign"
        Me.mnuDesign1.Name = "mnuDesign1"
        '
        'mnuLayoutDropDown1
        '
        Me.mnuLayoutDropDown1.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown1.Name = "mnuLayoutDropDown1"
        '
        'mnuDuplicate1
        '
        Me.mnuDuplicate1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuDuplicate1.Key = "mnuDuplicate"
        Me.mnuDuplicate1.Name = "mnuDuplicate1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuExport1
        '
        Me.mnuExport1.Key = "mnuExport"
        Me.mnuExport1.Name = "mnuExport1"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'mnuNew
        '
        Me.mnuNew.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNew.ImageKey = "tb_New.png"
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        Me.mnuNew.ToolTipText = "Create a new chart"
        '
        'mnuSave
        '
        Me.mnuSave.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuSave.Key = "mnuSave"
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save the chart layout"
        '
        'mnuDuplicate
        '
        Me.mnuDuplicate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuDuplicate.ImageKey = "tb_Duplicate.png"
        Me.mnuDuplicate.Key = "mnuDuplicate"
        Me.mnuDuplicate.Name = "mnuDuplicate"
        Me.mnuDuplicate.Text = "Duplicate"
        Me.mnuDuplicate.ToolTipText = "Duplicate the chart layout"
        '
        'mnuDesign
        '
        Me.mnuDesign.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuDesign.ImageKey = "tb_Chart.png"
        Me.mnuDesign.Key = "mnuDesign"
        Me.mnuDesign.Name = "mnuDesign"
        Me.mnuDesign.Text = "Design..."
        Me.mnuDesign.ToolTipText = "Edit the chart layout"
        '
        'mnuPrint
        '
        Me.mnuPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPrint.ImageKey = "tb_Print.png"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print the chart"
        '
        'mnuToolbar
        '
        Me.mnuToolbar.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuToolbar.Key = "mnuToolbar"
        Me.mnuToolbar.Name = "mnuToolbar"
        Me.mnuToolbar.Text = "Hide Toolbar"
        Me.mnuToolbar.ToolTipText = "Show or Hide the toolbar"
        '
        'mnuExport
        '
        Me.mnuExport.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuExport.ImageKey = "tb_PDF.png"
        Me.mnuExport.Key = "mnuExport"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export"
        Me.mnuExport.ToolTipText = "Export to Excel"
        '
        'mnuOpen
        '
        Me.mnuOpen.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuOpen.ImageKey = "open-icon.png"
        Me.mnuOpen.Key = "mnuOpen"
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "Open"
        Me.mnuOpen.ToolTipText = "Open a chart layout"
        '
        'mnuLayoutDropDown
        '
        Me.mnuLayoutDropDown.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuLayoutDropDown.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBox
        Me.mnuLayoutDropDown.ControlWidth = 250
        Me.mnuLayoutDropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuLayoutDropDown.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Name = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Text = "DropDown"
        Me.mnuLayoutDropDown.ToolTipText = "Select c chart layout"
        '
        'Command0
        '
        Me.Command0.Key = "Command0"
        Me.Command0.Name = "Command0"
        '
        'ContextMenuChart
        '
        Me.ContextMenuChart.CommandManager = Me.UiCommandManagerChart
        Me.ContextMenuChart.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew2, Me.mnuOpen1, Me.mnuDesign2, Me.mnuSave2, Me.mnuDuplicate2, Me.Separator2, Me.mnuPrint2, Me.mnuExport2, Me.Separator4, Me.mnuToolbar2})
        Me.ContextMenuChart.Key = "ContextMenuChart"
        '
        'mnuNew2
        '
        Me.mnuNew2.Key = "mnuNew"
        Me.mnuNew2.Name = "mnuNew2"
        '
        'mnuOpen1
        '
        Me.mnuOpen1.Key = "mnuOpen"
        Me.mnuOpen1.Name = "mnuOpen1"
        '
        'mnuDesign2
        '
        Me.mnuDesign2.Key = "mnuDesign"
        Me.mnuDesign2.Name = "mnuDesign2"
        '
        'mnuSave2
        '
        Me.mnuSave2.Key = "mnuSave"
        Me.mnuSave2.Name = "mnuSave2"
        '
        'mnuDuplicate2
        '
        Me.mnuDuplicate2.Key = "mnuDuplicate"
        Me.mnuDuplicate2.Name = "mnuDuplicate2"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.Key = "mnuPrint"
        Me.mnuPrint2.Name = "mnuPrint2"
        '
        'mnuExport2
        '
        Me.mnuExport2.Key = "mnuExport"
        Me.mnuExport2.Name = "mnuExport2"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuToolbar2
        '
        Me.mnuToolbar2.Key = "mnuToolbar"
        Me.mnuToolbar2.Name = "mnuToolbar2"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "tb_Chart.png")
        Me.imgMenu.Images.SetKeyName(1, "tb_Fields.png")
        Me.imgMenu.Images.SetKeyName(2, "tb_Print.png")
        Me.imgMenu.Images.SetKeyName(3, "tb_Save.png")
        Me.imgMenu.Images.SetKeyName(4, "tb_Refresh.png")
        Me.imgMenu.Images.SetKeyName(5, "open-icon.png")
        Me.imgMenu.Images.SetKeyName(6, "tb_Toolbar.png")
        Me.imgMenu.Images.SetKeyName(7, "tb_New.png")
        Me.imgMenu.Images.SetKeyName(8, "tb_Duplicate.png")
        Me.imgMenu.Images.SetKeyName(9, "tb_Edit.png")
        Me.imgMenu.Images.SetKeyName(10, "tb_Design.png")
        Me.imgMenu.Images.SetKeyName(11, "tb_Export.png")
        Me.imgMenu.Images.SetKeyName(12, "tb_PDF.png")
        Me.imgMenu.Images.SetKeyName(13, "tb_New.png")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManagerChart
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 273)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManagerChart
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(751, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 273)
        '
        'TopRebarChart
        '
        Me.TopRebarChart.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarChart})
        Me.TopRebarChart.CommandManager = Me.UiCommandManagerChart
        Me.TopRebarChart.Controls.Add(Me.UiToolbarChart)
        Me.TopRebarChart.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarChart.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarChart.Name = "TopRebarChart"
        Me.TopRebarChart.Size = New System.Drawing.Size(751, 28)
        '
        'ChartControl1
        '
        Me.ChartControl1.BorderOptions.Visible = False
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartControl1.Diagram = XyDiagram1
        Me.ChartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl1.Location = New System.Drawing.Point(0, 28)
        Me.ChartControl1.Name = "ChartControl1"
        SideBySideBarSeriesLabel1.LineVisible = True
        Series1.Label = SideBySideBarSeriesLabel1
        Series1.Name = "Series 1"
        SideBySideBarSeriesLabel2.LineVisible = True
        Series2.Label = SideBySideBarSeriesLabel2
        Series2.Name = "Series 2"
        Me.ChartControl1.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        SideBySideBarSeriesLabel3.LineVisible = True
        Me.ChartControl1.SeriesTemplate.Label = SideBySideBarSeriesLabel3
        Me.ChartControl1.Size = New System.Drawing.Size(751, 273)
        Me.ChartControl1.TabIndex = 29
        '
        'usrChartGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChartControl1)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.TopRebarChart)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrChartGeneric"
        CType(Me.UiCommandManagerChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiToolbarChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarChart.ResumeLayout(False)
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiCommandManagerChart As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarChart As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutDropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuToolbar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiToolbarChart As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents ContextMenuChart As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuToolbar2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutDropDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Command0 As Janus.Windows.UI.CommandBars.UICommand

End Class
