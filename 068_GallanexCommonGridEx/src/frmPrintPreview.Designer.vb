<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreview
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents printPreviewCommands As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents cmdMoveUp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMoveDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdZoom100 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOnePage As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdTwoPages As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPageSetup As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents cmdFittoPage As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDocumentName As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintHierarchical As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintCollapsedRows As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Ribbon1 As Janus.Windows.Ribbon.Ribbon
    Friend WithEvents RibbonTab1 As Janus.Windows.Ribbon.RibbonTab
    Friend WithEvents RibbonGroup1 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnSave As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnOpen As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup2 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnPageSetup As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnPrint As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup3 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnScale As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnMargins As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnOrientation As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnSize As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup4 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnFirstPage As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbPreviousPage As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnNextPage As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnLastPage As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup5 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnZoom As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup7 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnExportto As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup8 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnEmail As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup6 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnClose As Janus.Windows.Ribbon.ButtonCommand
    Private WithEvents imlLarge As System.Windows.Forms.ImageList
    Friend WithEvents GridEXPrintDocument1 As Janus.Windows.GridEX.GridEXPrintDocument
    Friend WithEvents icons As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintPreview))
        Me.cmdMoveUp = New Janus.Windows.UI.CommandBars.UICommand("cmdMoveUp")
        Me.cmdMoveDown = New Janus.Windows.UI.CommandBars.UICommand("cmdMoveDown")
        Me.cmdZoom100 = New Janus.Windows.UI.CommandBars.UICommand("cmdZoom100")
        Me.cmdOnePage = New Janus.Windows.UI.CommandBars.UICommand("cmdOnePage")
        Me.cmdTwoPages = New Janus.Windows.UI.CommandBars.UICommand("cmdTwoPages")
        Me.cmdPageSetup = New Janus.Windows.UI.CommandBars.UICommand("cmdPageSetup")
        Me.cmdPrint = New Janus.Windows.UI.CommandBars.UICommand("cmdPrint")
        Me.cmdClose = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.printPreviewCommands = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cmdFittoPage = New Janus.Windows.UI.CommandBars.UICommand("cmdFittoPage")
        Me.cmdDocumentName = New Janus.Windows.UI.CommandBars.UICommand("cmdDocumentName")
        Me.cmdRefresh = New Janus.Windows.UI.CommandBars.UICommand("cmdRefresh")
        Me.cmdPrintHierarchical = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintHierarchical")
        Me.cmdPrintCollapsedRows = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintCollapsedRows")
        Me.icons = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Ribbon1 = New Janus.Windows.Ribbon.Ribbon()
        Me.imlLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonTab1 = New Janus.Windows.Ribbon.RibbonTab()
        Me.RibbonGroup1 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnSave = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnOpen = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup2 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnPrint = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnPageSetup = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup3 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnScale = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnMargins = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnOrientation = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnSize = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup4 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnFirstPage = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbPreviousPage = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnNextPage = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnLastPage = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup5 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnZoom = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup7 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnExportto = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup8 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnEmail = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup6 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnClose = New Janus.Windows.Ribbon.ButtonCommand()
        Me.GridEXPrintDocument1 = New Janus.Windows.GridEX.GridEXPrintDocument()
        CType(Me.printPreviewCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 527)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(968, 65)
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdMoveUp.ImageIndex = 0
        Me.cmdMoveUp.Key = "cmdMoveUp"
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Text = "Page Up"
        Me.cmdMoveUp.ToolTipText = "Page Up"
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdMoveDown.ImageIndex = 1
        Me.cmdMoveDown.Key = "cmdMoveDown"
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.Text = "Page Down"
        Me.cmdMoveDown.ToolTipText = "Page Down"
        '
        'cmdZoom100
        '
        Me.cmdZoom100.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdZoom100.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdZoom100.ImageIndex = 3
        Me.cmdZoom100.Key = "cmdZoom100"
        Me.cmdZoom100.Name = "cmdZoom100"
        Me.cmdZoom100.Text = "Actual Size"
        Me.cmdZoom100.ToolTipText = "Actual Size"
        '
        'cmdOnePage
        '
        Me.cmdOnePage.Checked = Janus.Windows.UI.InheritableBoolean.True
        Me.cmdOnePage.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdOnePage.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdOnePage.ImageIndex = 2
        Me.cmdOnePage.Key = "cmdOnePage"
        Me.cmdOnePage.Name = "cmdOnePage"
        Me.cmdOnePage.Text = "One Page"
        Me.cmdOnePage.ToolTipText = "One Page"
        '
        'cmdTwoPages
        '
        Me.cmdTwoPages.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdTwoPages.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdTwoPages.ImageIndex = 4
        Me.cmdTwoPages.Key = "cmdTwoPages"
        Me.cmdTwoPages.Name = "cmdTwoPages"
        Me.cmdTwoPages.Text = "Two Pages"
        Me.cmdTwoPages.ToolTipText = "Two Pages"
        '
        'cmdPageSetup
        '
        Me.cmdPageSetup.ImageIndex = 6
        Me.cmdPageSetup.Key = "cmdPageSetup"
        Me.cmdPageSetup.Name = "cmdPageSetup"
        Me.cmdPageSetup.Text = "Page Setup..."
        Me.cmdPageSetup.ToolTipText = "Page Setup"
        '
        'cmdPrint
        '
        Me.cmdPrint.ImageIndex = 5
        Me.cmdPrint.Key = "cmdPrint"
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.ToolTipText = "Print"
        '
        'cmdClose
        '
        Me.cmdClose.Key = "cmdClose"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Close"
        Me.cmdClose.ToolTipText = "Close Preview"
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PrintPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(0, 146)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(968, 446)
        Me.PrintPreviewControl1.TabIndex = 1
        Me.PrintPreviewControl1.UseAntiAlias = True
        Me.PrintPreviewControl1.Zoom = 1.0R
        '
        'printPreviewCommands
        '
        Me.printPreviewCommands.BottomRebar = Me.BottomRebar1
        Me.printPreviewCommands.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdMoveUp, Me.cmdMoveDown, Me.cmdZoom100, Me.cmdOnePage, Me.cmdTwoPages, Me.cmdPageSetup, Me.cmdPrint, Me.cmdClose, Me.cmdFittoPage, Me.cmdDocumentName, Me.cmdRefresh, Me.cmdPrintHierarchical, Me.cmdPrintCollapsedRows})
        Me.printPreviewCommands.ContainerControl = Me
        '
        '
        '
        Me.printPreviewCommands.EditContextMenu.Key = ""
        Me.printPreviewCommands.Id = New System.Guid("e2e0f92e-194e-4949-9680-5d6b788c72e3")
        Me.printPreviewCommands.ImageList = Me.icons
        Me.printPreviewCommands.LeftRebar = Me.LeftRebar1
        Me.printPreviewCommands.RightRebar = Me.RightRebar1
        Me.printPreviewCommands.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.printPreviewCommands
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'cmdFittoPage
        '
        Me.cmdFittoPage.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.cmdFittoPage.ControlWidth = 100
        Me.cmdFittoPage.IsEditableControl = Janus.Windows.UI.InheritableBoolean.False
        Me.cmdFittoPage.Key = "cmdFittoPage"
        Me.cmdFittoPage.Name = "cmdFittoPage"
        Me.cmdFittoPage.Text = "Fit to Page"
        Me.cmdFittoPage.ToolTipText = "Columns sizing"
        '
        'cmdDocumentName
        '
        Me.cmdDocumentName.CommandType = Janus.Windows.UI.CommandBars.CommandType.TextBoxCommand
        Me.cmdDocumentName.ControlValue = ""
        Me.cmdDocumentName.ControlWidth = 120
        Me.cmdDocumentName.IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
        Me.cmdDocumentName.Key = "cmdDocumentName"
        Me.cmdDocumentName.Name = "cmdDocumentName"
        Me.cmdDocumentName.Text = "Document Name"
        Me.cmdDocumentName.ToolTipText = "Document Name"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.Key = "cmdRefresh"
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Text = "Refresh"
        '
        'cmdPrintHierarchical
        '
        Me.cmdPrintHierarchical.Checked = Janus.Windows.UI.InheritableBoolean.False
        Me.cmdPrintHierarchical.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.cmdPrintHierarchical.IsEditableControl = Janus.Windows.UI.InheritableBoolean.False
        Me.cmdPrintHierarchical.Key = "cmdPrintHierarchical"
        Me.cmdPrintHierarchical.Name = "cmdPrintHierarchical"
        Me.cmdPrintHierarchical.Text = "Groups Expanded"
        '
        'cmdPrintCollapsedRows
        '
        Me.cmdPrintCollapsedRows.Checked = Janus.Windows.UI.InheritableBoolean.False
        Me.cmdPrintCollapsedRows.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.cmdPrintCollapsedRows.IsEditableControl = Janus.Windows.UI.InheritableBoolean.False
        Me.cmdPrintCollapsedRows.Key = "cmdPrintCollapsedRows"
        Me.cmdPrintCollapsedRows.Name = "cmdPrintCollapsedRows"
        Me.cmdPrintCollapsedRows.Text = "Rows Expanded"
        '
        'icons
        '
        Me.icons.ImageStream = CType(resources.GetObject("icons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.icons.TransparentColor = System.Drawing.Color.Transparent
        Me.icons.Images.SetKeyName(0, "")
        Me.icons.Images.SetKeyName(1, "")
        Me.icons.Images.SetKeyName(2, "")
        Me.icons.Images.SetKeyName(3, "")
        Me.icons.Images.SetKeyName(4, "")
        Me.icons.Images.SetKeyName(5, "")
        Me.icons.Images.SetKeyName(6, "")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.printPreviewCommands
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.printPreviewCommands
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.printPreviewCommands
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(968, 0)
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.PrintToFile = True
        Me.PrintDialog1.ShowHelp = True
        '
        'Ribbon1
        '
        Me.Ribbon1.BackstageMenuData = "<?xml version=""1.0"" encoding=""utf-8""?><BackstageMenu><ImageKey /><Key /><Text>File</Text></BackstageMenu>"
        '
        '
        '
        Me.Ribbon1.HelpButton.Key = "HelpButton"
        Me.Ribbon1.ImageList = Me.imlLarge
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Custom
        Me.Ribbon1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Ribbon1.ShowCustomizeButton = False
        Me.Ribbon1.Size = New System.Drawing.Size(968, 146)
        '
        '
        '
        Me.Ribbon1.SuperTipComponent.AutoPopDelay = 2000
        Me.Ribbon1.SuperTipComponent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Ribbon1.SuperTipComponent.ImageList = Me.imlLarge
        Me.Ribbon1.TabIndex = 3
        Me.Ribbon1.Tabs.AddRange(New Janus.Windows.Ribbon.RibbonTab() {Me.RibbonTab1})
        Me.Ribbon1.Text = ""
        '
        'imlLarge
        '
        Me.imlLarge.ImageStream = CType(resources.GetObject("imlLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlLarge.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imlLarge.Images.SetKeyName(0, "print_Save.bmp")
        Me.imlLarge.Images.SetKeyName(1, "print_Open.bmp")
        Me.imlLarge.Images.SetKeyName(2, "print_PrintPrinter.bmp")
        Me.imlLarge.Images.SetKeyName(3, "print_Print.bmp")
        Me.imlLarge.Images.SetKeyName(4, "print_Scale.bmp")
        Me.imlLarge.Images.SetKeyName(5, "print_Margins.bmp")
        Me.imlLarge.Images.SetKeyName(6, "print_Orientation.bmp")
        Me.imlLarge.Images.SetKeyName(7, "print_Size.bmp")
        Me.imlLarge.Images.SetKeyName(8, "print_FirstPage.bmp")
        Me.imlLarge.Images.SetKeyName(9, "print_PrevPage.bmp")
        Me.imlLarge.Images.SetKeyName(10, "print_NextPage.bmp")
        Me.imlLarge.Images.SetKeyName(11, "print_LastPage.bmp")
        Me.imlLarge.Images.SetKeyName(12, "Actual Size.ico")
        Me.imlLarge.Images.SetKeyName(13, "print_Export.bmp")
        Me.imlLarge.Images.SetKeyName(14, "print_Email.bmp")
        Me.imlLarge.Images.SetKeyName(15, "Close.ico")
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Groups.AddRange(New Janus.Windows.Ribbon.RibbonGroup() {Me.RibbonGroup1, Me.RibbonGroup2, Me.RibbonGroup3, Me.RibbonGroup4, Me.RibbonGroup5, Me.RibbonGroup7, Me.RibbonGroup8, Me.RibbonGroup6})
        Me.RibbonTab1.Key = "RibbonTab1"
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Text = "Print Preview"
        '
        'RibbonGroup1
        '
        Me.RibbonGroup1.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnSave, Me.rbnOpen})
        '
        '
        '
        Me.RibbonGroup1.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup1
        Me.RibbonGroup1.ImageKey = ""
        Me.RibbonGroup1.Key = "RibbonGroup1"
        Me.RibbonGroup1.Name = "RibbonGroup1"
        Me.RibbonGroup1.Text = "Document"
        '
        'rbnSave
        '
        Me.rbnSave.Enabled = False
        Me.rbnSave.ImageIndex = 0
        Me.rbnSave.Key = "rbnSave"
        Me.rbnSave.Name = "rbnSave"
        Me.rbnSave.Text = "Save"
        '
        'rbnOpen
        '
        Me.rbnOpen.Enabled = False
        Me.rbnOpen.ImageIndex = 1
        Me.rbnOpen.Key = "rbnOpen"
        Me.rbnOpen.Name = "rbnOpen"
        Me.rbnOpen.Text = "Open"
        '
        'RibbonGroup2
        '
        Me.RibbonGroup2.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnPrint, Me.rbnPageSetup})
        '
        '
        '
        Me.RibbonGroup2.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup2
        Me.RibbonGroup2.ImageKey = ""
        Me.RibbonGroup2.Key = "RibbonGroup2"
        Me.RibbonGroup2.Name = "RibbonGroup2"
        Me.RibbonGroup2.Text = "Print"
        '
        'rbnPrint
        '
        Me.rbnPrint.ImageIndex = 3
        Me.rbnPrint.Key = "rbnPrint"
        Me.rbnPrint.Name = "rbnPrint"
        Me.rbnPrint.Text = "Print"
        '
        'rbnPageSetup
        '
        Me.rbnPageSetup.ImageIndex = 2
        Me.rbnPageSetup.Key = "rbnPageSetp"
        Me.rbnPageSetup.Name = "rbnPageSetup"
        Me.rbnPageSetup.Text = "Setup"
        '
        'RibbonGroup3
        '
        Me.RibbonGroup3.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnScale, Me.rbnMargins, Me.rbnOrientation, Me.rbnSize})
        '
        '
        '
        Me.RibbonGroup3.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup3
        Me.RibbonGroup3.ImageKey = ""
        Me.RibbonGroup3.Key = "RibbonGroup3"
        Me.RibbonGroup3.Name = "RibbonGroup3"
        Me.RibbonGroup3.Text = "Page Size"
        '
        'rbnScale
        '
        Me.rbnScale.Enabled = False
        Me.rbnScale.ImageIndex = 4
        Me.rbnScale.Key = "rbnScale"
        Me.rbnScale.Name = "rbnScale"
        Me.rbnScale.Text = "Scale"
        '
        'rbnMargins
        '
        Me.rbnMargins.Enabled = False
        Me.rbnMargins.ImageIndex = 5
        Me.rbnMargins.Key = "rbnMargins"
        Me.rbnMargins.Name = "rbnMargins"
        Me.rbnMargins.Text = "Margins"
        '
        'rbnOrientation
        '
        Me.rbnOrientation.ImageIndex = 6
        Me.rbnOrientation.Key = "rbnOrientation"
        Me.rbnOrientation.Name = "rbnOrientation"
        Me.rbnOrientation.Text = "Orientation"
        '
        'rbnSize
        '
        Me.rbnSize.Enabled = False
        Me.rbnSize.ImageIndex = 7
        Me.rbnSize.Key = "rbnSize"
        Me.rbnSize.Name = "rbnSize"
        Me.rbnSize.Text = "Size"
        '
        'RibbonGroup4
        '
        Me.RibbonGroup4.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnFirstPage, Me.rbPreviousPage, Me.rbnNextPage, Me.rbnLastPage})
        '
        '
        '
        Me.RibbonGroup4.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup4
        Me.RibbonGroup4.ImageKey = ""
        Me.RibbonGroup4.Key = "RibbonGroup4"
        Me.RibbonGroup4.Name = "RibbonGroup4"
        Me.RibbonGroup4.Text = "Navigation"
        '
        'rbnFirstPage
        '
        Me.rbnFirstPage.ImageIndex = 8
        Me.rbnFirstPage.Key = "rbnFirstPage"
        Me.rbnFirstPage.Name = "rbnFirstPage"
        Me.rbnFirstPage.Text = "First"
        '
        'rbPreviousPage
        '
        Me.rbPreviousPage.ImageIndex = 9
        Me.rbPreviousPage.Key = "rbPreviousPage"
        Me.rbPreviousPage.Name = "rbPreviousPage"
        Me.rbPreviousPage.Text = "Previous"
        '
        'rbnNextPage
        '
        Me.rbnNextPage.ImageIndex = 10
        Me.rbnNextPage.Key = "rbnNextPage"
        Me.rbnNextPage.Name = "rbnNextPage"
        Me.rbnNextPage.Text = "Next"
        '
        'rbnLastPage
        '
        Me.rbnLastPage.ImageIndex = 11
        Me.rbnLastPage.Key = "rbnLastPage"
        Me.rbnLastPage.Name = "rbnLastPage"
        Me.rbnLastPage.Text = "Last"
        '
        'RibbonGroup5
        '
        Me.RibbonGroup5.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnZoom})
        '
        '
        '
        Me.RibbonGroup5.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup5
        Me.RibbonGroup5.ImageKey = ""
        Me.RibbonGroup5.Key = "RibbonGroup5"
        Me.RibbonGroup5.Name = "RibbonGroup5"
        Me.RibbonGroup5.Text = "Zoom"
        '
        'rbnZoom
        '
        Me.rbnZoom.ImageIndex = 12
        Me.rbnZoom.Key = "rbnZoom"
        Me.rbnZoom.Name = "rbnZoom"
        Me.rbnZoom.Text = "Zoom"
        '
        'RibbonGroup7
        '
        Me.RibbonGroup7.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnExportto})
        '
        '
        '
        Me.RibbonGroup7.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup7
        Me.RibbonGroup7.ImageKey = ""
        Me.RibbonGroup7.Key = "RibbonGroup7"
        Me.RibbonGroup7.Name = "RibbonGroup7"
        Me.RibbonGroup7.Text = "Export"
        Me.RibbonGroup7.Visible = False
        '
        'rbnExportto
        '
        Me.rbnExportto.Enabled = False
        Me.rbnExportto.ImageIndex = 13
        Me.rbnExportto.Key = "rbnExportto"
        Me.rbnExportto.Name = "rbnExportto"
        Me.rbnExportto.Text = "Export"
        '
        'RibbonGroup8
        '
        Me.RibbonGroup8.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnEmail})
        '
        '
        '
        Me.RibbonGroup8.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup8
        Me.RibbonGroup8.ImageKey = ""
        Me.RibbonGroup8.Key = "RibbonGroup8"
        Me.RibbonGroup8.Name = "RibbonGroup8"
        Me.RibbonGroup8.Text = "Email"
        Me.RibbonGroup8.Visible = False
        '
        'rbnEmail
        '
        Me.rbnEmail.Enabled = False
        Me.rbnEmail.ImageIndex = 14
        Me.rbnEmail.Key = "rbnEmail"
        Me.rbnEmail.Name = "rbnEmail"
        Me.rbnEmail.Text = "Email"
        '
        'RibbonGroup6
        '
        Me.RibbonGroup6.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnClose})
        '
        '
        '
        Me.RibbonGroup6.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup6
        Me.RibbonGroup6.ImageKey = ""
        Me.RibbonGroup6.Key = "RibbonGroup6"
        Me.RibbonGroup6.Name = "RibbonGroup6"
        Me.RibbonGroup6.Text = "Close"
        '
        'rbnClose
        '
        Me.rbnClose.ImageIndex = 15
        Me.rbnClose.Key = "rbnClose"
        Me.rbnClose.Name = "rbnClose"
        Me.rbnClose.Text = "Close"
        '
        'frmPrintPreview
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(968, 592)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.Ribbon1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrintPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Print Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.TopRebar1, 0)
        Me.Controls.SetChildIndex(Me.Ribbon1, 0)
        Me.Controls.SetChildIndex(Me.PrintPreviewControl1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        CType(Me.printPreviewCommands, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
