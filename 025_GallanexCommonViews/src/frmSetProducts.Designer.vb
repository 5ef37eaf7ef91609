<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
     

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEXSingle_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetProducts))
        Me.uiRadSet1 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet2 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet3 = New Janus.Windows.EditControls.UIRadioButton()
        Me.GridEXSingle = New Janus.Windows.GridEX.GridEX()
        Me.uiBtnAddSingle = New Janus.Windows.EditControls.UIButton()
        Me.uiRadSet6 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet5 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet4 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet9 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet8 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet7 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet10 = New Janus.Windows.EditControls.UIRadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiRadSet16 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet17 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet18 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet19 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet20 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet11 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet12 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet13 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet14 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet15 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadShowAll = New Janus.Windows.EditControls.UIRadioButton()
        Me.uibtnBuildSet = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnAddSet = New Janus.Windows.EditControls.UIButton()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnu_Filter = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnu_Filter1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl()
        Me.UibtnColumns = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.pnlBuilder = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.GridEXSingle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlBuilder.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiRadSet1
        '
        Me.uiRadSet1.Location = New System.Drawing.Point(17, 50)
        Me.uiRadSet1.Name = "uiRadSet1"
        Me.uiRadSet1.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet1.TabIndex = 0
        Me.uiRadSet1.Text = "Bundle 1"
        '
        'uiRadSet2
        '
        Me.uiRadSet2.Location = New System.Drawing.Point(17, 70)
        Me.uiRadSet2.Name = "uiRadSet2"
        Me.uiRadSet2.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet2.TabIndex = 1
        Me.uiRadSet2.Text = "Bundle 2"
        '
        'uiRadSet3
        '
        Me.uiRadSet3.Location = New System.Drawing.Point(17, 90)
        Me.uiRadSet3.Name = "uiRadSet3"
        Me.uiRadSet3.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet3.TabIndex = 2
        Me.uiRadSet3.Text = "Bundle 3"
        '
        'GridEXSingle
        '
        Me.GridEXSingle.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXSingle.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXSingle.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
        Me.GridEXSingle.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXSingle.ColumnAutoResize = True
        GridEXSingle_DesignTimeLayout.LayoutString = resources.GetString("GridEXSingle_DesignTimeLayout.LayoutString")
        Me.GridEXSingle.DesignTimeLayout = GridEXSingle_DesignTimeLayout
        Me.GridEXSingle.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.GridEXSingle.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXSingle.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXSingle.GroupByBoxVisible = False
        Me.GridEXSingle.HideSelection = Janus.Windows.GridEX.HideSelection.ActiveEditor
        Me.GridEXSingle.Location = New System.Drawing.Point(19, 15)
        Me.GridEXSingle.Name = "GridEXSingle"
        Me.GridEXSingle.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Blue
        Me.GridEXSingle.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEXSingle.Size = New System.Drawing.Size(557, 476)
        Me.GridEXSingle.TabIndex = 3
        Me.GridEXSingle.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiBtnAddSingle
        '
        Me.uiBtnAddSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddSingle.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnAddSingle.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.uiBtnAddSingle.Location = New System.Drawing.Point(616, 11)
        Me.uiBtnAddSingle.Name = "uiBtnAddSingle"
        Me.uiBtnAddSingle.Size = New System.Drawing.Size(115, 30)
        Me.uiBtnAddSingle.TabIndex = 5
        Me.uiBtnAddSingle.Text = "Add Single"
        '
        'uiRadSet6
        '
        Me.uiRadSet6.Location = New System.Drawing.Point(17, 150)
        Me.uiRadSet6.Name = "uiRadSet6"
        Me.uiRadSet6.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet6.TabIndex = 9
        Me.uiRadSet6.Text = "Bundle 6"
        '
        'uiRadSet5
        '
        Me.uiRadSet5.Location = New System.Drawing.Point(17, 130)
        Me.uiRadSet5.Name = "uiRadSet5"
        Me.uiRadSet5.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet5.TabIndex = 8
        Me.uiRadSet5.Text = "Bundle 5"
        '
        'uiRadSet4
        '
        Me.uiRadSet4.Location = New System.Drawing.Point(17, 110)
        Me.uiRadSet4.Name = "uiRadSet4"
        Me.uiRadSet4.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet4.TabIndex = 7
        Me.uiRadSet4.Text = "Bundle 4"
        '
        'uiRadSet9
        '
        Me.uiRadSet9.Location = New System.Drawing.Point(17, 210)
        Me.uiRadSet9.Name = "uiRadSet9"
        Me.uiRadSet9.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet9.TabIndex = 12
        Me.uiRadSet9.Text = "Bundle 9"
        '
        'uiRadSet8
        '
        Me.uiRadSet8.Location = New System.Drawing.Point(17, 190)
        Me.uiRadSet8.Name = "uiRadSet8"
        Me.uiRadSet8.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet8.TabIndex = 11
        Me.uiRadSet8.Text = "Bundle 8"
        '
        'uiRadSet7
        '
        Me.uiRadSet7.Location = New System.Drawing.Point(17, 170)
        Me.uiRadSet7.Name = "uiRadSet7"
        Me.uiRadSet7.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet7.TabIndex = 10
        Me.uiRadSet7.Text = "Bundle 7"
        '
        'uiRadSet10
        '
        Me.uiRadSet10.Location = New System.Drawing.Point(17, 230)
        Me.uiRadSet10.Name = "uiRadSet10"
        Me.uiRadSet10.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet10.TabIndex = 13
        Me.uiRadSet10.Text = "Bundle 10"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uiRadSet16)
        Me.GroupBox1.Controls.Add(Me.uiRadSet17)
        Me.GroupBox1.Controls.Add(Me.uiRadSet18)
        Me.GroupBox1.Controls.Add(Me.uiRadSet19)
        Me.GroupBox1.Controls.Add(Me.uiRadSet20)
        Me.GroupBox1.Controls.Add(Me.uiRadSet11)
        Me.GroupBox1.Controls.Add(Me.uiRadSet12)
        Me.GroupBox1.Controls.Add(Me.uiRadSet13)
        Me.GroupBox1.Controls.Add(Me.uiRadSet14)
        Me.GroupBox1.Controls.Add(Me.uiRadSet15)
        Me.GroupBox1.Controls.Add(Me.uiRadShowAll)
        Me.GroupBox1.Controls.Add(Me.uiRadSet10)
        Me.GroupBox1.Controls.Add(Me.uiRadSet1)
        Me.GroupBox1.Controls.Add(Me.uiRadSet9)
        Me.GroupBox1.Controls.Add(Me.uiRadSet2)
        Me.GroupBox1.Controls.Add(Me.uiRadSet8)
        Me.GroupBox1.Controls.Add(Me.uiRadSet3)
        Me.GroupBox1.Controls.Add(Me.uiRadSet7)
        Me.GroupBox1.Controls.Add(Me.uiRadSet4)
        Me.GroupBox1.Controls.Add(Me.uiRadSet6)
        Me.GroupBox1.Controls.Add(Me.uiRadSet5)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(13, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(239, 453)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bundle Selector:"
        '
        'uiRadSet16
        '
        Me.uiRadSet16.Location = New System.Drawing.Point(17, 350)
        Me.uiRadSet16.Name = "uiRadSet16"
        Me.uiRadSet16.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet16.TabIndex = 20
        Me.uiRadSet16.Text = "Bundle 16"
        '
        'uiRadSet17
        '
        Me.uiRadSet17.Location = New System.Drawing.Point(17, 370)
        Me.uiRadSet17.Name = "uiRadSet17"
        Me.uiRadSet17.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet17.TabIndex = 21
        Me.uiRadSet17.Text = "Bundle 17"
        '
        'uiRadSet18
        '
        Me.uiRadSet18.Location = New System.Drawing.Point(17, 390)
        Me.uiRadSet18.Name = "uiRadSet18"
        Me.uiRadSet18.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet18.TabIndex = 22
        Me.uiRadSet18.Text = "Bundle 18"
        '
        'uiRadSet19
        '
        Me.uiRadSet19.Location = New System.Drawing.Point(17, 410)
        Me.uiRadSet19.Name = "uiRadSet19"
        Me.uiRadSet19.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet19.TabIndex = 23
        Me.uiRadSet19.Text = "Bundle 19"
        '
        'uiRadSet20
        '
        Me.uiRadSet20.Location = New System.Drawing.Point(17, 430)
        Me.uiRadSet20.Name = "uiRadSet20"
        Me.uiRadSet20.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet20.TabIndex = 24
        Me.uiRadSet20.Text = "Bundle 20"
        '
        'uiRadSet11
        '
        Me.uiRadSet11.Location = New System.Drawing.Point(17, 250)
        Me.uiRadSet11.Name = "uiRadSet11"
        Me.uiRadSet11.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet11.TabIndex = 15
        Me.uiRadSet11.Text = "Bundle 11"
        '
        'uiRadSet12
        '
        Me.uiRadSet12.Location = New System.Drawing.Point(17, 270)
        Me.uiRadSet12.Name = "uiRadSet12"
        Me.uiRadSet12.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet12.TabIndex = 16
        Me.uiRadSet12.Text = "Bundle 12"
        '
        'uiRadSet13
        '
        Me.uiRadSet13.Location = New System.Drawing.Point(17, 290)
        Me.uiRadSet13.Name = "uiRadSet13"
        Me.uiRadSet13.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet13.TabIndex = 17
        Me.uiRadSet13.Text = "Bundle 13"
        '
        'uiRadSet14
        '
        Me.uiRadSet14.Location = New System.Drawing.Point(17, 310)
        Me.uiRadSet14.Name = "uiRadSet14"
        Me.uiRadSet14.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet14.TabIndex = 18
        Me.uiRadSet14.Text = "Bundle 14"
        '
        'uiRadSet15
        '
        Me.uiRadSet15.Location = New System.Drawing.Point(17, 330)
        Me.uiRadSet15.Name = "uiRadSet15"
        Me.uiRadSet15.Size = New System.Drawing.Size(209, 20)
        Me.uiRadSet15.TabIndex = 19
        Me.uiRadSet15.Text = "Bundle 15"
        '
        'uiRadShowAll
        '
        Me.uiRadShowAll.Checked = True
        Me.uiRadShowAll.Location = New System.Drawing.Point(17, 25)
        Me.uiRadShowAll.Name = "uiRadShowAll"
        Me.uiRadShowAll.Size = New System.Drawing.Size(209, 20)
        Me.uiRadShowAll.TabIndex = 14
        Me.uiRadShowAll.TabStop = True
        Me.uiRadShowAll.Text = "Show all"
        '
        'uibtnBuildSet
        '
        Me.uibtnBuildSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnBuildSet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnBuildSet.Location = New System.Drawing.Point(17, 470)
        Me.uibtnBuildSet.Name = "uibtnBuildSet"
        Me.uibtnBuildSet.Size = New System.Drawing.Size(113, 30)
        Me.uibtnBuildSet.TabIndex = 22
        Me.uibtnBuildSet.Text = "Design Bundle"
        '
        'uiBtnAddSet
        '
        Me.uiBtnAddSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddSet.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.uiBtnAddSet.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiBtnAddSet.Location = New System.Drawing.Point(140, 470)
        Me.uiBtnAddSet.Name = "uiBtnAddSet"
        Me.uiBtnAddSet.Size = New System.Drawing.Size(113, 30)
        Me.uiBtnAddSet.TabIndex = 4
        Me.uiBtnAddSet.Text = "Add Bundle"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter, Me.mnu_Customize})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("bbe929ce-5046-4e5e-bded-0f546030f697")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Blue
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 426)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(572, 0)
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
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter1, Me.mnu_Customize1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnu_Filter1
        '
        Me.mnu_Filter1.Key = "mnu_Filter"
        Me.mnu_Filter1.Name = "mnu_Filter1"
        '
        'mnu_Customize1
        '
        Me.mnu_Customize1.Key = "mnu_Customize"
        Me.mnu_Customize1.Name = "mnu_Customize1"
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
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 426)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(572, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 426)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(864, 0)
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.UibtnColumns)
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.uiBtnAddSingle)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 510)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(864, 50)
        Me.pnlBottom.TabIndex = 199
        '
        'UibtnColumns
        '
        Me.UibtnColumns.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.UibtnColumns.Location = New System.Drawing.Point(12, 11)
        Me.UibtnColumns.Name = "UibtnColumns"
        Me.UibtnColumns.Size = New System.Drawing.Size(115, 30)
        Me.UibtnColumns.TabIndex = 7
        Me.UibtnColumns.Text = "Columns"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(737, 11)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(115, 30)
        Me.uiBtnCancel.TabIndex = 6
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'pnlBuilder
        '
        Me.pnlBuilder.Controls.Add(Me.GroupBox1)
        Me.pnlBuilder.Controls.Add(Me.uibtnBuildSet)
        Me.pnlBuilder.Controls.Add(Me.uiBtnAddSet)
        Me.pnlBuilder.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBuilder.Location = New System.Drawing.Point(599, 0)
        Me.pnlBuilder.Name = "pnlBuilder"
        Me.pnlBuilder.Size = New System.Drawing.Size(265, 510)
        Me.pnlBuilder.TabIndex = 200
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GridEXSingle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(599, 510)
        Me.Panel2.TabIndex = 201
        '
        'frmSetProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 560)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlBuilder)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetProducts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Products or Services"
        CType(Me.GridEXSingle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBuilder.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiRadSet1 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet3 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents GridEXSingle As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnAddSingle As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiRadSet6 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet5 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet4 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet9 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet8 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet7 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet10 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uibtnBuildSet As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddSet As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiRadShowAll As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet16 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet17 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet18 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet19 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet20 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet11 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet12 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet13 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet14 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet15 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnu_Filter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnu_Filter1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents UibtnColumns As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlBuilder As System.Windows.Forms.Panel
End Class
