<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrViewReports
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
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewReports))
        Me.GridExReports = New Janus.Windows.GridEX.GridEX()
        Me.pnlReportsGrid = New System.Windows.Forms.Panel()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnuReportRun1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRun")
        Me.mnuReportEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuReportNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuWizard = New Janus.Windows.UI.CommandBars.UICommand("mnuWizard")
        Me.mnuRun = New Janus.Windows.UI.CommandBars.UICommand("mnuRun")
        Me.mnuDesign = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReportsGrid.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridExReports
        '
        Me.GridExReports.AllowCardSizing = False
        Me.GridExReports.AllowColumnDrag = False
        Me.GridExReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReports.ColumnAutoResize = True
        GridEXLayout2.LayoutString = resources.GetString("GridExReports_DesignTimeLayout.LayoutString")
        Me.GridExReports.DesignTimeLayout = GridEXLayout2
        Me.GridExReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExReports.EmptyRows = True
        Me.GridExReports.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridExReports.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridExReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridExReports.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridExReports.GroupByBoxVisible = False
        Me.GridExReports.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExReports.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridExReports.Location = New System.Drawing.Point(0, 0)
        Me.GridExReports.Name = "GridExReports"
        Me.GridExReports.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridExReports.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReports.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridExReports.Size = New System.Drawing.Size(923, 274)
        Me.GridExReports.TabIndex = 9
        '
        'pnlReportsGrid
        '
        Me.pnlReportsGrid.Controls.Add(Me.GridExReports)
        Me.pnlReportsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReportsGrid.Location = New System.Drawing.Point(0, 56)
        Me.pnlReportsGrid.Name = "pnlReportsGrid"
        Me.pnlReportsGrid.Size = New System.Drawing.Size(923, 274)
        Me.pnlReportsGrid.TabIndex = 10
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuReportNew, Me.mnuWizard, Me.mnuRun, Me.mnuDesign, Me.mnuRefresh})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("29cdb6d6-8944-4199-8400-1799e0751774")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.UiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 216)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(923, 0)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuReportRun1, Me.mnuReportEdit1, Me.Separator2, Me.mnuRefresh1})
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(923, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'mnuReportRun1
        '
        Me.mnuReportRun1.Key = "mnuRun"
        Me.mnuReportRun1.Name = "mnuReportRun1"
        '
        'mnuReportEdit1
        '
        Me.mnuReportEdit1.Key = "mnuDesign"
        Me.mnuReportEdit1.Name = "mnuReportEdit1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuRefresh1
        '
        Me.mnuRefresh1.Key = "mnuRefresh"
        Me.mnuRefresh1.Name = "mnuRefresh1"
        '
        'mnuReportNew
        '
        Me.mnuReportNew.ImageKey = "RibbonUserDesigner_NewReport.png"
        Me.mnuReportNew.Key = "mnuNew"
        Me.mnuReportNew.Name = "mnuReportNew"
        Me.mnuReportNew.Text = "New"
        '
        'mnuWizard
        '
        Me.mnuWizard.ImageKey = "RibbonUserDesigner_NewReportWizard.png"
        Me.mnuWizard.Key = "mnuWizard"
        Me.mnuWizard.Name = "mnuWizard"
        Me.mnuWizard.Text = "Wizard"
        '
        'mnuRun
        '
        Me.mnuRun.ImageKey = "RibbonUserDesigner_RunGreen.png"
        Me.mnuRun.Key = "mnuRun"
        Me.mnuRun.Name = "mnuRun"
        Me.mnuRun.Text = "Run"
        '
        'mnuDesign
        '
        Me.mnuDesign.ImageKey = "run_Report_Black.ico"
        Me.mnuDesign.Key = "mnuDesign"
        Me.mnuDesign.Name = "mnuDesign"
        Me.mnuDesign.Text = "Open Designer"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.ImageKey = "Refresh.bmp"
        Me.mnuRefresh.Key = "mnuRefresh"
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "Refresh"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "RibbonUserDesigner_NewReport.png")
        Me.ImageList1.Images.SetKeyName(1, "RibbonUserDesigner_NewReportWizard.png")
        Me.ImageList1.Images.SetKeyName(2, "RibbonUserDesigner_Edit.png")
        Me.ImageList1.Images.SetKeyName(3, "RibbonPrintPreview_attributes.png")
        Me.ImageList1.Images.SetKeyName(4, "Refresh.bmp")
        Me.ImageList1.Images.SetKeyName(5, "RibbonUserDesigner_RunGreen.png")
        Me.ImageList1.Images.SetKeyName(6, "run_Report_Black.ico")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 188)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(923, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 188)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(923, 28)
        '
        'pnlHeader
        '
        Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHeader.Controls.Add(Me.Label1)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 28)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(923, 28)
        Me.pnlHeader.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Custom Reports List"
        '
        'usrViewReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlReportsGrid)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "usrViewReports"
        Me.Size = New System.Drawing.Size(923, 330)
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReportsGrid.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridExReports As Janus.Windows.GridEX.GridEX
    Friend WithEvents pnlReportsGrid As System.Windows.Forms.Panel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuRun As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuReportRun1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuReportEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuReportNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuWizard As Janus.Windows.UI.CommandBars.UICommand

End Class
