<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim GridExLocations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapit))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.pnlActivity = New System.Windows.Forms.Panel
        Me.GridExLocations = New Janus.Windows.GridEX.GridEX
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlwebbrowser = New System.Windows.Forms.Panel
        Me.Ribbon1 = New Janus.Windows.Ribbon.Ribbon
        Me.imlLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonTab1 = New Janus.Windows.Ribbon.RibbonTab
        Me.RibbonGroup1 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnSave = New Janus.Windows.Ribbon.ButtonCommand
        Me.rbnOpen = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup2 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnPrint = New Janus.Windows.Ribbon.ButtonCommand
        Me.rbnPageSetup = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup5 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnZoom = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup7 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnExportto = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup8 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnEmail = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup9 = New Janus.Windows.Ribbon.RibbonGroup
        Me.CheckBoxCommand1 = New Janus.Windows.Ribbon.CheckBoxCommand
        Me.RibbonGroup10 = New Janus.Windows.Ribbon.RibbonGroup
        Me.TextBoxCommandStart = New Janus.Windows.Ribbon.TextBoxCommand
        Me.TextBoxCommandEnd = New Janus.Windows.Ribbon.TextBoxCommand
        Me.RibbonGroup3 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnMapIt = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup4 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnDriveit = New Janus.Windows.Ribbon.ButtonCommand
        Me.RibbonGroup6 = New Janus.Windows.Ribbon.RibbonGroup
        Me.rbnClose = New Janus.Windows.Ribbon.ButtonCommand
        Me.printPreviewCommands = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.pnlActivity.SuspendLayout()
        CType(Me.GridExLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlwebbrowser.SuspendLayout()
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.printPreviewCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1065, 595)
        Me.WebBrowser1.TabIndex = 1
        '
        'pnlActivity
        '
        Me.pnlActivity.Controls.Add(Me.GridExLocations)
        Me.pnlActivity.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlActivity.Location = New System.Drawing.Point(0, 146)
        Me.pnlActivity.Name = "pnlActivity"
        Me.pnlActivity.Size = New System.Drawing.Size(1065, 103)
        Me.pnlActivity.TabIndex = 15
        '
        'GridExLocations
        '
        Me.GridExLocations.AllowCardSizing = False
        Me.GridExLocations.AllowColumnDrag = False
        Me.GridExLocations.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExLocations.ColumnAutoResize = True
        GridExLocations_DesignTimeLayout.LayoutString = resources.GetString("GridExLocations_DesignTimeLayout.LayoutString")
        Me.GridExLocations.DesignTimeLayout = GridExLocations_DesignTimeLayout
        Me.GridExLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExLocations.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.GridExLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridExLocations.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridExLocations.GroupByBoxVisible = False
        Me.GridExLocations.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExLocations.Location = New System.Drawing.Point(0, 0)
        Me.GridExLocations.Name = "GridExLocations"
        Me.GridExLocations.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Black
        Me.GridExLocations.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        Me.GridExLocations.Size = New System.Drawing.Size(1065, 103)
        Me.GridExLocations.TabIndex = 8
        Me.GridExLocations.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList2.Images.SetKeyName(0, "Mapit.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Driveit.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Navigation_Up.bmp")
        Me.ImageList2.Images.SetKeyName(3, "Navigation_Down.bmp")
        '
        'pnlwebbrowser
        '
        Me.pnlwebbrowser.Controls.Add(Me.WebBrowser1)
        Me.pnlwebbrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlwebbrowser.Location = New System.Drawing.Point(0, 249)
        Me.pnlwebbrowser.Name = "pnlwebbrowser"
        Me.pnlwebbrowser.Size = New System.Drawing.Size(1065, 595)
        Me.pnlwebbrowser.TabIndex = 16
        '
        'Ribbon1
        '
        Me.Ribbon1.ControlBoxMenu.SuperTipSettings.ImageListProvider = Me.Ribbon1.ControlBoxMenu
        Me.Ribbon1.ImageList = Me.imlLarge
        Me.Ribbon1.LargeImageList = Me.imlLarge
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.Office2007ColorScheme = Janus.Windows.Ribbon.Office2007ColorScheme.Custom
        Me.Ribbon1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Ribbon1.ShowCustomizeButton = False
        Me.Ribbon1.Size = New System.Drawing.Size(1065, 146)
        Me.Ribbon1.SuperTipComponent.AutoPopDelay = 2000
        Me.Ribbon1.SuperTipComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.SuperTipComponent.ImageList = Me.imlLarge
        Me.Ribbon1.TabIndex = 17
        Me.Ribbon1.Tabs.AddRange(New Janus.Windows.Ribbon.RibbonTab() {Me.RibbonTab1})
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
        Me.imlLarge.Images.SetKeyName(16, "Driveit.bmp")
        Me.imlLarge.Images.SetKeyName(17, "Mapit.ico")
        Me.imlLarge.Images.SetKeyName(18, "ACT_Add_Contact.bmp")
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Groups.AddRange(New Janus.Windows.Ribbon.RibbonGroup() {Me.RibbonGroup1, Me.RibbonGroup2, Me.RibbonGroup5, Me.RibbonGroup7, Me.RibbonGroup8, Me.RibbonGroup9, Me.RibbonGroup10, Me.RibbonGroup3, Me.RibbonGroup4, Me.RibbonGroup6})
        Me.RibbonTab1.Key = "RibbonTab1"
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Text = "Map Preview"
        '
        'RibbonGroup1
        '
        Me.RibbonGroup1.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnSave, Me.rbnOpen})
        Me.RibbonGroup1.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup1
        Me.RibbonGroup1.ImageKey = ""
        Me.RibbonGroup1.Key = "rbngrpDocument"
        Me.RibbonGroup1.Name = "RibbonGroup1"
        Me.RibbonGroup1.SuperTipSettings.ImageListProvider = Me.RibbonGroup1
        Me.RibbonGroup1.Text = "Document"
        '
        'rbnSave
        '
        Me.rbnSave.ImageIndex = 0
        Me.rbnSave.Key = "rbnSave"
        Me.rbnSave.Name = "rbnSave"
        Me.rbnSave.SuperTipSettings.ImageListProvider = Me.rbnSave
        Me.rbnSave.Text = "Save"
        '
        'rbnOpen
        '
        Me.rbnOpen.ImageIndex = 1
        Me.rbnOpen.Key = "rbnOpen"
        Me.rbnOpen.Name = "rbnOpen"
        Me.rbnOpen.SuperTipSettings.ImageListProvider = Me.rbnOpen
        Me.rbnOpen.Text = "Open"
        '
        'RibbonGroup2
        '
        Me.RibbonGroup2.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnPrint, Me.rbnPageSetup})
        Me.RibbonGroup2.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup2
        Me.RibbonGroup2.ImageKey = ""
        Me.RibbonGroup2.Key = "rbngrpPrint"
        Me.RibbonGroup2.Name = "RibbonGroup2"
        Me.RibbonGroup2.SuperTipSettings.ImageListProvider = Me.RibbonGroup2
        Me.RibbonGroup2.Text = "Print"
        '
        'rbnPrint
        '
        Me.rbnPrint.ImageIndex = 3
        Me.rbnPrint.Key = "rbnPrint"
        Me.rbnPrint.Name = "rbnPrint"
        Me.rbnPrint.SuperTipSettings.ImageListProvider = Me.rbnPrint
        Me.rbnPrint.Text = "Print"
        '
        'rbnPageSetup
        '
        Me.rbnPageSetup.ImageIndex = 2
        Me.rbnPageSetup.Key = "rbnPageSetp"
        Me.rbnPageSetup.Name = "rbnPageSetup"
        Me.rbnPageSetup.SuperTipSettings.ImageListProvider = Me.rbnPageSetup
        Me.rbnPageSetup.Text = "Setup"
        '
        'RibbonGroup5
        '
        Me.RibbonGroup5.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnZoom})
        Me.RibbonGroup5.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup5
        Me.RibbonGroup5.ImageKey = ""
        Me.RibbonGroup5.Key = "rbngrpZoom"
        Me.RibbonGroup5.Name = "RibbonGroup5"
        Me.RibbonGroup5.SuperTipSettings.ImageListProvider = Me.RibbonGroup5
        Me.RibbonGroup5.Text = "Zoom"
        '
        'rbnZoom
        '
        Me.rbnZoom.Enabled = False
        Me.rbnZoom.ImageIndex = 12
        Me.rbnZoom.Key = "rbnZoom"
        Me.rbnZoom.Name = "rbnZoom"
        Me.rbnZoom.SuperTipSettings.ImageListProvider = Me.rbnZoom
        Me.rbnZoom.Text = "Zoom"
        '
        'RibbonGroup7
        '
        Me.RibbonGroup7.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnExportto})
        Me.RibbonGroup7.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup7
        Me.RibbonGroup7.ImageKey = ""
        Me.RibbonGroup7.Key = "rbngrpExport"
        Me.RibbonGroup7.Name = "RibbonGroup7"
        Me.RibbonGroup7.SuperTipSettings.ImageListProvider = Me.RibbonGroup7
        Me.RibbonGroup7.Text = "Export"
        '
        'rbnExportto
        '
        Me.rbnExportto.Enabled = False
        Me.rbnExportto.ImageIndex = 13
        Me.rbnExportto.Key = "rbnExportto"
        Me.rbnExportto.Name = "rbnExportto"
        Me.rbnExportto.SuperTipSettings.ImageListProvider = Me.rbnExportto
        Me.rbnExportto.Text = "Export"
        '
        'RibbonGroup8
        '
        Me.RibbonGroup8.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnEmail})
        Me.RibbonGroup8.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup8
        Me.RibbonGroup8.ImageKey = ""
        Me.RibbonGroup8.Key = "rbngrpEmail"
        Me.RibbonGroup8.Name = "RibbonGroup8"
        Me.RibbonGroup8.SuperTipSettings.ImageListProvider = Me.RibbonGroup8
        Me.RibbonGroup8.Text = "Email"
        '
        'rbnEmail
        '
        Me.rbnEmail.Enabled = False
        Me.rbnEmail.ImageIndex = 14
        Me.rbnEmail.Key = "rbnEmail"
        Me.rbnEmail.Name = "rbnEmail"
        Me.rbnEmail.SuperTipSettings.ImageListProvider = Me.rbnEmail
        Me.rbnEmail.Text = "Email"
        '
        'RibbonGroup9
        '
        Me.RibbonGroup9.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.CheckBoxCommand1})
        Me.RibbonGroup9.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup9
        Me.RibbonGroup9.Key = "rbngrpList"
        Me.RibbonGroup9.Name = "RibbonGroup9"
        Me.RibbonGroup9.SuperTipSettings.ImageListProvider = Me.RibbonGroup9
        Me.RibbonGroup9.Text = "List"
        '
        'CheckBoxCommand1
        '
        Me.CheckBoxCommand1.CheckBox.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxCommand1.CheckBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.CheckBoxCommand1.CheckBox.Location = New System.Drawing.Point(352, 59)
        Me.CheckBoxCommand1.CheckBox.Name = ""
        Me.CheckBoxCommand1.CheckBox.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.CheckBoxCommand1.CheckBox.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.CheckBoxCommand1.CheckBox.ShowFocusRectangle = False
        Me.CheckBoxCommand1.CheckBox.Size = New System.Drawing.Size(100, 22)
        Me.CheckBoxCommand1.CheckBox.TabIndex = 2
        Me.CheckBoxCommand1.CheckBox.Text = "Show Users"
        Me.CheckBoxCommand1.CheckBox.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.CheckBoxCommand1.Key = "CheckBoxCommand1"
        Me.CheckBoxCommand1.Name = "CheckBoxCommand1"
        Me.CheckBoxCommand1.SuperTipSettings.ImageListProvider = Me.CheckBoxCommand1
        Me.CheckBoxCommand1.Text = ""
        '
        'RibbonGroup10
        '
        Me.RibbonGroup10.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.TextBoxCommandStart, Me.TextBoxCommandEnd})
        Me.RibbonGroup10.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup10
        Me.RibbonGroup10.Key = "rbdgrpChangeLocations"
        Me.RibbonGroup10.Name = "RibbonGroup10"
        Me.RibbonGroup10.SuperTipSettings.ImageListProvider = Me.RibbonGroup10
        Me.RibbonGroup10.Text = "Start and End Locations"
        '
        'TextBoxCommandStart
        '
        Me.TextBoxCommandStart.ControlWidth = 300
        Me.TextBoxCommandStart.ImageKey = "ACT_Add_Contact.bmp"
        Me.TextBoxCommandStart.Key = "TextBoxCommandStart"
        Me.TextBoxCommandStart.Name = "TextBoxCommandStart"
        Me.TextBoxCommandStart.SuperTipSettings.ImageListProvider = Me.TextBoxCommandStart
        Me.TextBoxCommandStart.Text = "Start:"
        '
        'TextBoxCommandStart.TextBox
        '
        Me.TextBoxCommandStart.TextBox.Location = New System.Drawing.Point(517, 60)
        Me.TextBoxCommandStart.TextBox.Name = ""
        Me.TextBoxCommandStart.TextBox.Size = New System.Drawing.Size(300, 20)
        Me.TextBoxCommandStart.TextBox.TabIndex = 0
        '
        'TextBoxCommandEnd
        '
        Me.TextBoxCommandEnd.ControlWidth = 300
        Me.TextBoxCommandEnd.ImageKey = "Mapit.ico"
        Me.TextBoxCommandEnd.Key = "TextBoxCommanEnd"
        Me.TextBoxCommandEnd.Name = "TextBoxCommandEnd"
        Me.TextBoxCommandEnd.SuperTipSettings.ImageListProvider = Me.TextBoxCommandEnd
        Me.TextBoxCommandEnd.Text = "End:"
        '
        'TextBoxCommandEnd.TextBox
        '
        Me.TextBoxCommandEnd.TextBox.Location = New System.Drawing.Point(517, 82)
        Me.TextBoxCommandEnd.TextBox.Name = ""
        Me.TextBoxCommandEnd.TextBox.Size = New System.Drawing.Size(300, 20)
        Me.TextBoxCommandEnd.TextBox.TabIndex = 1
        '
        'RibbonGroup3
        '
        Me.RibbonGroup3.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnMapIt})
        Me.RibbonGroup3.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup3
        Me.RibbonGroup3.Key = "RibbonGroup3"
        Me.RibbonGroup3.Name = "RibbonGroup3"
        Me.RibbonGroup3.SuperTipSettings.ImageListProvider = Me.RibbonGroup3
        Me.RibbonGroup3.Text = "Maps"
        '
        'rbnMapIt
        '
        Me.rbnMapIt.ImageKey = "Mapit.ico"
        Me.rbnMapIt.Key = "rbnMapIt"
        Me.rbnMapIt.Name = "rbnMapIt"
        Me.rbnMapIt.SuperTipSettings.ImageListProvider = Me.rbnMapIt
        Me.rbnMapIt.Text = "Map It"
        '
        'RibbonGroup4
        '
        Me.RibbonGroup4.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnDriveit})
        Me.RibbonGroup4.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup4
        Me.RibbonGroup4.Key = "RibbonGroup4"
        Me.RibbonGroup4.Name = "RibbonGroup4"
        Me.RibbonGroup4.SuperTipSettings.ImageListProvider = Me.RibbonGroup4
        Me.RibbonGroup4.Text = "Directions"
        '
        'rbnDriveit
        '
        Me.rbnDriveit.ImageKey = "Driveit.bmp"
        Me.rbnDriveit.Key = "rbnDriveit"
        Me.rbnDriveit.Name = "rbnDriveit"
        Me.rbnDriveit.SuperTipSettings.ImageListProvider = Me.rbnDriveit
        Me.rbnDriveit.Text = "Drive It"
        '
        'RibbonGroup6
        '
        Me.RibbonGroup6.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnClose})
        Me.RibbonGroup6.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup6
        Me.RibbonGroup6.ImageKey = ""
        Me.RibbonGroup6.Key = "rbngrpClose"
        Me.RibbonGroup6.Name = "RibbonGroup6"
        Me.RibbonGroup6.SuperTipSettings.ImageListProvider = Me.RibbonGroup6
        Me.RibbonGroup6.Text = "Close"
        '
        'rbnClose
        '
        Me.rbnClose.ImageIndex = 15
        Me.rbnClose.Key = "rbnClose"
        Me.rbnClose.Name = "rbnClose"
        Me.rbnClose.SuperTipSettings.ImageListProvider = Me.rbnClose
        Me.rbnClose.Text = "Close"
        '
        'printPreviewCommands
        '
        Me.printPreviewCommands.BottomRebar = Me.BottomRebar1
        Me.printPreviewCommands.ContainerControl = Me
        Me.printPreviewCommands.Id = New System.Guid("e2e0f92e-194e-4949-9680-5d6b788c72e3")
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
        Me.TopRebar1.Size = New System.Drawing.Size(1065, 0)
        '
        'frmMapit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1065, 844)
        Me.Controls.Add(Me.pnlwebbrowser)
        Me.Controls.Add(Me.pnlActivity)
        Me.Controls.Add(Me.Ribbon1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "frmMapit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map It"
        Me.pnlActivity.ResumeLayout(False)
        CType(Me.GridExLocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlwebbrowser.ResumeLayout(False)
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.printPreviewCommands, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents pnlActivity As System.Windows.Forms.Panel
    Friend WithEvents pnlwebbrowser As System.Windows.Forms.Panel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Ribbon1 As Janus.Windows.Ribbon.Ribbon
    Private WithEvents imlLarge As System.Windows.Forms.ImageList
    Friend WithEvents RibbonTab1 As Janus.Windows.Ribbon.RibbonTab
    Friend WithEvents RibbonGroup1 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnSave As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnOpen As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup2 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnPrint As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnPageSetup As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup5 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnZoom As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup7 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnExportto As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup8 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnEmail As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup6 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnClose As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents printPreviewCommands As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RibbonGroup10 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents TextBoxCommandStart As Janus.Windows.Ribbon.TextBoxCommand
    Friend WithEvents TextBoxCommandEnd As Janus.Windows.Ribbon.TextBoxCommand
    Friend WithEvents rbnMapIt As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnDriveit As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup3 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents RibbonGroup4 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents RibbonGroup9 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents CheckBoxCommand1 As Janus.Windows.Ribbon.CheckBoxCommand
    Friend WithEvents GridExLocations As Janus.Windows.GridEX.GridEX
End Class
