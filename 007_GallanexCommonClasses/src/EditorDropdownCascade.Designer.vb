<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorDropdownCascade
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
        Dim GridEXLookup_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorDropdownCascade))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.usrPnlMasterSwitches = New usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New usrPanelUrlGallanex
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboTables = New System.Windows.Forms.ComboBox
        Me.UsrPanelUrlGallanex2 = New usrPanelUrlGallanex
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.GridEXLookup = New Janus.Windows.GridEX.GridEX
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnu_Filter = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnu_Filter2 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize2 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnu_Filter1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnu_Customize1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.Panel1.SuspendLayout()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        CType(Me.GridEXLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 481)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(662, 46)
        Me.Panel1.TabIndex = 182
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(558, 9)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(90, 30)
        Me.ButtonCancel.TabIndex = 14
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(448, 9)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(90, 30)
        Me.ButtonOK.TabIndex = 15
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Select the feilds you want linked when this dropdown changes values"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(662, 481)
        Me.usrPnlMasterSwitches.TabIndex = 181
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboTables)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(25, 52)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Select the table to "
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(622, 157)
        Me.UsrPanelUrlGallanex1.TabIndex = 182
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select the table to pull the information"
        '
        'cboTables
        '
        Me.cboTables.FormattingEnabled = True
        Me.cboTables.Location = New System.Drawing.Point(316, 64)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.Size = New System.Drawing.Size(121, 23)
        Me.cboTables.TabIndex = 6
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnlControl)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(25, 208)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Select the feilds you want linked when this dropdown changes values"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(622, 256)
        Me.UsrPanelUrlGallanex2.TabIndex = 183
        '
        'pnlControl
        '
        Me.pnlControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlControl.Controls.Add(Me.GridEXLookup)
        Me.pnlControl.Controls.Add(Me.TopRebar1)
        Me.pnlControl.Location = New System.Drawing.Point(21, 49)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(577, 179)
        Me.pnlControl.TabIndex = 5
        '
        'GridEXLookup
        '
        Me.GridEXLookup.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXLookup.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXLookup.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXLookup.ColumnAutoResize = True
        GridEXLookup_DesignTimeLayout.LayoutString = resources.GetString("GridEXLookup_DesignTimeLayout.LayoutString")
        Me.GridEXLookup.DesignTimeLayout = GridEXLookup_DesignTimeLayout
        Me.GridEXLookup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXLookup.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.GridEXLookup.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.GridEXLookup.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXLookup.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXLookup.GroupByBoxVisible = False
        Me.GridEXLookup.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXLookup.Location = New System.Drawing.Point(0, 28)
        Me.GridEXLookup.Name = "GridEXLookup"
        Me.GridEXLookup.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEXLookup.Size = New System.Drawing.Size(577, 151)
        Me.GridEXLookup.TabIndex = 4
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(577, 28)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.AllowMerge = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter1, Me.Separator1, Me.mnu_Customize1})
        Me.UiCommandBar1.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.Size = New System.Drawing.Size(577, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        Me.UiCommandBar1.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        Me.UiCommandBar1.Wrappable = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter, Me.mnu_Customize})
        Me.UiCommandManager1.ContainerControl = Me.pnlControl
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.Id = New System.Guid("bbe929ce-5046-4e5e-bded-0f546030f697")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 219)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(662, 0)
        '
        'mnu_Filter
        '
        Me.mnu_Filter.ImageIndex = 93
        Me.mnu_Filter.Key = "mnu_Filter"
        Me.mnu_Filter.Name = "mnu_Filter"
        Me.mnu_Filter.Text = "Filter Row"
        Me.mnu_Filter.ToolTipText = "Turn ON/OFF in-line filter row"
        '
        'mnu_Customize
        '
        Me.mnu_Customize.ImageIndex = 68
        Me.mnu_Customize.Key = "mnu_Customize"
        Me.mnu_Customize.Name = "mnu_Customize"
        Me.mnu_Customize.Text = "Customize Columns..."
        Me.mnu_Customize.ToolTipText = "Open Customize Columns..."
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter2, Me.mnu_Customize2})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnu_Filter2
        '
        Me.mnu_Filter2.Key = "mnu_Filter"
        Me.mnu_Filter2.Name = "mnu_Filter2"
        '
        'mnu_Customize2
        '
        Me.mnu_Customize2.Key = "mnu_Customize"
        Me.mnu_Customize2.Name = "mnu_Customize2"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "")
        Me.imgMenu.Images.SetKeyName(1, "")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "")
        Me.imgMenu.Images.SetKeyName(72, "")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "")
        Me.imgMenu.Images.SetKeyName(75, "")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "")
        Me.imgMenu.Images.SetKeyName(81, "")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "ACT_Opps_Dates.bmp")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "")
        Me.imgMenu.Images.SetKeyName(94, "")
        Me.imgMenu.Images.SetKeyName(95, "")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "Docked_Center.bmp")
        Me.imgMenu.Images.SetKeyName(110, "Docked_Footer.bmp")
        Me.imgMenu.Images.SetKeyName(111, "Docked_Left.bmp")
        Me.imgMenu.Images.SetKeyName(112, "Docked_Right.bmp")
        Me.imgMenu.Images.SetKeyName(113, "Docked_Top.bmp")
        Me.imgMenu.Images.SetKeyName(114, "FilterSave.bmp")
        Me.imgMenu.Images.SetKeyName(115, "FilterPanel.bmp")
        Me.imgMenu.Images.SetKeyName(116, "ACT_Opportunity.bmp")
        Me.imgMenu.Images.SetKeyName(117, "ACT_Opps_ProcessStage.bmp")
        Me.imgMenu.Images.SetKeyName(118, "ACT_Opps_Probability.bmp")
        Me.imgMenu.Images.SetKeyName(119, "ACT_Opps_Total.bmp")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 191)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(662, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 191)
        '
        'mnu_Filter1
        '
        Me.mnu_Filter1.Key = "mnu_Filter"
        Me.mnu_Filter1.Name = "mnu_Filter1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnu_Customize1
        '
        Me.mnu_Customize1.Key = "mnu_Customize"
        Me.mnu_Customize1.Name = "mnu_Customize1"
        '
        'EditorDropdownCascade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 527)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorDropdownCascade"
        Me.Text = "EditorDropdownCascade"
        Me.Panel1.ResumeLayout(False)
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        CType(Me.GridEXLookup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents cboTables As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridEXLookup As Janus.Windows.GridEX.GridEX
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnu_Filter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnu_Filter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnu_Filter1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize1 As Janus.Windows.UI.CommandBars.UICommand
End Class
