Partial Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEX_Lookups_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrNavigationGallanex))
        Dim GridEX_FilesDataRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Favorites_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.GridEX_Lookups = New Janus.Windows.GridEX.GridEX()
        Me.imgListGrid = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab()
        Me.ImageListMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.UiTPLookups = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTPQueries = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_FilesDataRules = New Janus.Windows.GridEX.GridEX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.uibtnLookupRemove = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnLookupCreate = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnAllContacts = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnLookupSave = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnLookupEdit = New Janus.Windows.EditControls.UIButton()
        Me.UiTPFavorites = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_Favorites = New Janus.Windows.GridEX.GridEX()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuGrid_Add = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuGrid_Remove = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.mnuGrid_RemoveAll = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.mnuGrid_CustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_CustomizeColumns")
        Me.mnuGrid_ColumnHeaders = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.mnuGrid_LookupsRemove = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsRemove")
        Me.mnuGrid_LookupsCreate = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsCreate")
        Me.mnuGrid_LookupsSave = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsSave")
        Me.mnuGrid_LookupsEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsEdit")
        Me.mnuGrid_LookupsRemoveAll = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsRemoveAll")
        Me.mnuGrid_LookupsButtons = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsButtons")
        Me.mnuTab_Placement = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement")
        Me.mnuTab_Placement_Top1 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Top")
        Me.mnuTab_Placement_Right1 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Right")
        Me.mnuTab_Placement_Bottom1 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Bottom")
        Me.mnuTab_Placement_Left1 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Left")
        Me.mnuTab_Placement_Bottom = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Bottom")
        Me.mnuTab_Placement_Right = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Right")
        Me.mnuTab_Placement_Left = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Left")
        Me.mnuTab_Placement_Top = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement_Top")
        Me.UiContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuFavorites_Add1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuFavorites_Remove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRemoveAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuTab_Placement1 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement")
        Me.mnuGrid_showHeaders1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.mnuGrid_CustomizeColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_CustomizeColumns")
        Me.UiContextMenuLookups = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuGrid_LookupsCreate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsCreate")
        Me.mnuGrid_LookupsSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsSave")
        Me.mnuGrid_LookupsRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsRemove")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuGrid_LookupsRemoveAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsRemoveAll")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuTab_Placement2 = New Janus.Windows.UI.CommandBars.UICommand("mnuTab_Placement")
        Me.mnuGrid_LookupsButtons1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_LookupsButtons")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.GridEX_Lookups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTPLookups.SuspendLayout()
        Me.UiTPQueries.SuspendLayout()
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.UiTPFavorites.SuspendLayout()
        CType(Me.GridEX_Favorites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuLookups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX_Lookups
        '
        Me.GridEX_Lookups.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Lookups.ColumnAutoResize = True
        GridEX_Lookups_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Lookups_DesignTimeLayout.LayoutString")
        Me.GridEX_Lookups.DesignTimeLayout = GridEX_Lookups_DesignTimeLayout
        Me.GridEX_Lookups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Lookups.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Lookups.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextColumn
        Me.GridEX_Lookups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Lookups.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Lookups.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Lookups.GroupByBoxVisible = False
        Me.GridEX_Lookups.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Lookups.ImageList = Me.imgListGrid
        Me.GridEX_Lookups.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Lookups.Name = "GridEX_Lookups"
        Me.GridEX_Lookups.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Default
        Me.GridEX_Lookups.Size = New System.Drawing.Size(150, 147)
        Me.GridEX_Lookups.TabIndex = 0
        Me.GridEX_Lookups.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'imgListGrid
        '
        Me.imgListGrid.ImageStream = CType(resources.GetObject("imgListGrid.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListGrid.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListGrid.Images.SetKeyName(0, "")
        Me.imgListGrid.Images.SetKeyName(1, "")
        Me.imgListGrid.Images.SetKeyName(2, "")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UiTab1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(152, 191)
        Me.Panel2.TabIndex = 5
        '
        'UiTab1
        '
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.ImageList = Me.ImageListMenu
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.MultiLine = True
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Default
        Me.UiTab1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UiTab1.Size = New System.Drawing.Size(152, 191)
        Me.UiTab1.TabIndex = 1
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTPLookups, Me.UiTPQueries, Me.UiTPFavorites})
        Me.UiTab1.TabStop = False
        Me.UiTab1.Tag = ""
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'ImageListMenu
        '
        Me.ImageListMenu.ImageStream = CType(resources.GetObject("ImageListMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListMenu.Images.SetKeyName(0, "")
        Me.ImageListMenu.Images.SetKeyName(1, "")
        Me.ImageListMenu.Images.SetKeyName(2, "")
        Me.ImageListMenu.Images.SetKeyName(3, "")
        Me.ImageListMenu.Images.SetKeyName(4, "")
        Me.ImageListMenu.Images.SetKeyName(5, "")
        Me.ImageListMenu.Images.SetKeyName(6, "")
        Me.ImageListMenu.Images.SetKeyName(7, "")
        Me.ImageListMenu.Images.SetKeyName(8, "")
        Me.ImageListMenu.Images.SetKeyName(9, "")
        Me.ImageListMenu.Images.SetKeyName(10, "")
        Me.ImageListMenu.Images.SetKeyName(11, "")
        Me.ImageListMenu.Images.SetKeyName(12, "")
        Me.ImageListMenu.Images.SetKeyName(13, "")
        Me.ImageListMenu.Images.SetKeyName(14, "")
        Me.ImageListMenu.Images.SetKeyName(15, "")
        Me.ImageListMenu.Images.SetKeyName(16, "")
        Me.ImageListMenu.Images.SetKeyName(17, "")
        Me.ImageListMenu.Images.SetKeyName(18, "")
        Me.ImageListMenu.Images.SetKeyName(19, "")
        Me.ImageListMenu.Images.SetKeyName(20, "")
        Me.ImageListMenu.Images.SetKeyName(21, "")
        Me.ImageListMenu.Images.SetKeyName(22, "")
        Me.ImageListMenu.Images.SetKeyName(23, "")
        Me.ImageListMenu.Images.SetKeyName(24, "")
        Me.ImageListMenu.Images.SetKeyName(25, "")
        Me.ImageListMenu.Images.SetKeyName(26, "")
        Me.ImageListMenu.Images.SetKeyName(27, "")
        Me.ImageListMenu.Images.SetKeyName(28, "")
        Me.ImageListMenu.Images.SetKeyName(29, "")
        Me.ImageListMenu.Images.SetKeyName(30, "")
        Me.ImageListMenu.Images.SetKeyName(31, "")
        Me.ImageListMenu.Images.SetKeyName(32, "")
        Me.ImageListMenu.Images.SetKeyName(33, "")
        Me.ImageListMenu.Images.SetKeyName(34, "")
        Me.ImageListMenu.Images.SetKeyName(35, "")
        Me.ImageListMenu.Images.SetKeyName(36, "")
        Me.ImageListMenu.Images.SetKeyName(37, "")
        Me.ImageListMenu.Images.SetKeyName(38, "")
        Me.ImageListMenu.Images.SetKeyName(39, "")
        Me.ImageListMenu.Images.SetKeyName(40, "")
        Me.ImageListMenu.Images.SetKeyName(41, "")
        Me.ImageListMenu.Images.SetKeyName(42, "")
        Me.ImageListMenu.Images.SetKeyName(43, "")
        Me.ImageListMenu.Images.SetKeyName(44, "")
        Me.ImageListMenu.Images.SetKeyName(45, "")
        Me.ImageListMenu.Images.SetKeyName(46, "")
        Me.ImageListMenu.Images.SetKeyName(47, "")
        Me.ImageListMenu.Images.SetKeyName(48, "")
        Me.ImageListMenu.Images.SetKeyName(49, "")
        Me.ImageListMenu.Images.SetKeyName(50, "")
        Me.ImageListMenu.Images.SetKeyName(51, "")
        Me.ImageListMenu.Images.SetKeyName(52, "")
        Me.ImageListMenu.Images.SetKeyName(53, "")
        Me.ImageListMenu.Images.SetKeyName(54, "")
        Me.ImageListMenu.Images.SetKeyName(55, "")
        Me.ImageListMenu.Images.SetKeyName(56, "")
        Me.ImageListMenu.Images.SetKeyName(57, "")
        Me.ImageListMenu.Images.SetKeyName(58, "")
        Me.ImageListMenu.Images.SetKeyName(59, "")
        Me.ImageListMenu.Images.SetKeyName(60, "")
        Me.ImageListMenu.Images.SetKeyName(61, "")
        Me.ImageListMenu.Images.SetKeyName(62, "")
        Me.ImageListMenu.Images.SetKeyName(63, "")
        Me.ImageListMenu.Images.SetKeyName(64, "")
        Me.ImageListMenu.Images.SetKeyName(65, "")
        Me.ImageListMenu.Images.SetKeyName(66, "")
        Me.ImageListMenu.Images.SetKeyName(67, "")
        Me.ImageListMenu.Images.SetKeyName(68, "")
        Me.ImageListMenu.Images.SetKeyName(69, "")
        Me.ImageListMenu.Images.SetKeyName(70, "")
        Me.ImageListMenu.Images.SetKeyName(71, "")
        Me.ImageListMenu.Images.SetKeyName(72, "")
        Me.ImageListMenu.Images.SetKeyName(73, "")
        Me.ImageListMenu.Images.SetKeyName(74, "")
        Me.ImageListMenu.Images.SetKeyName(75, "")
        Me.ImageListMenu.Images.SetKeyName(76, "")
        Me.ImageListMenu.Images.SetKeyName(77, "")
        Me.ImageListMenu.Images.SetKeyName(78, "")
        Me.ImageListMenu.Images.SetKeyName(79, "")
        Me.ImageListMenu.Images.SetKeyName(80, "")
        Me.ImageListMenu.Images.SetKeyName(81, "")
        Me.ImageListMenu.Images.SetKeyName(82, "")
        Me.ImageListMenu.Images.SetKeyName(83, "")
        Me.ImageListMenu.Images.SetKeyName(84, "")
        Me.ImageListMenu.Images.SetKeyName(85, "")
        Me.ImageListMenu.Images.SetKeyName(86, "")
        Me.ImageListMenu.Images.SetKeyName(87, "")
        Me.ImageListMenu.Images.SetKeyName(88, "")
        Me.ImageListMenu.Images.SetKeyName(89, "")
        Me.ImageListMenu.Images.SetKeyName(90, "")
        Me.ImageListMenu.Images.SetKeyName(91, "")
        Me.ImageListMenu.Images.SetKeyName(92, "")
        Me.ImageListMenu.Images.SetKeyName(93, "")
        Me.ImageListMenu.Images.SetKeyName(94, "")
        Me.ImageListMenu.Images.SetKeyName(95, "")
        Me.ImageListMenu.Images.SetKeyName(96, "")
        Me.ImageListMenu.Images.SetKeyName(97, "")
        Me.ImageListMenu.Images.SetKeyName(98, "")
        Me.ImageListMenu.Images.SetKeyName(99, "")
        Me.ImageListMenu.Images.SetKeyName(100, "")
        Me.ImageListMenu.Images.SetKeyName(101, "")
        Me.ImageListMenu.Images.SetKeyName(102, "")
        Me.ImageListMenu.Images.SetKeyName(103, "")
        Me.ImageListMenu.Images.SetKeyName(104, "")
        '
        'UiTPLookups
        '
        Me.UiTPLookups.Controls.Add(Me.GridEX_Lookups)
        Me.UiTPLookups.ImageIndex = 67
        Me.UiTPLookups.Location = New System.Drawing.Point(1, 43)
        Me.UiTPLookups.Name = "UiTPLookups"
        Me.UiTPLookups.PanelFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UiTPLookups.Size = New System.Drawing.Size(150, 147)
        Me.UiTPLookups.TabStop = True
        Me.UiTPLookups.Text = "Previous"
        '
        'UiTPQueries
        '
        Me.UiTPQueries.Controls.Add(Me.GridEX_FilesDataRules)
        Me.UiTPQueries.Controls.Add(Me.Panel3)
        Me.UiTPQueries.ImageIndex = 2
        Me.UiTPQueries.Location = New System.Drawing.Point(1, 23)
        Me.UiTPQueries.Name = "UiTPQueries"
        Me.UiTPQueries.Size = New System.Drawing.Size(553, 342)
        Me.UiTPQueries.TabStop = True
        Me.UiTPQueries.TabVisible = False
        Me.UiTPQueries.Text = "Saved  "
        '
        'GridEX_FilesDataRules
        '
        Me.GridEX_FilesDataRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_FilesDataRules.ColumnAutoResize = True
        Me.GridEX_FilesDataRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_FilesDataRules_DesignTimeLayout.LayoutString = resources.GetString("GridEX_FilesDataRules_DesignTimeLayout.LayoutString")
        Me.GridEX_FilesDataRules.DesignTimeLayout = GridEX_FilesDataRules_DesignTimeLayout
        Me.GridEX_FilesDataRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_FilesDataRules.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_FilesDataRules.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_FilesDataRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_FilesDataRules.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_FilesDataRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_FilesDataRules.GroupByBoxVisible = False
        Me.GridEX_FilesDataRules.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_FilesDataRules.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithBestFit
        Me.GridEX_FilesDataRules.Location = New System.Drawing.Point(0, 23)
        Me.GridEX_FilesDataRules.Name = "GridEX_FilesDataRules"
        Me.GridEX_FilesDataRules.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Default
        Me.GridEX_FilesDataRules.Size = New System.Drawing.Size(553, 319)
        Me.GridEX_FilesDataRules.TabIndex = 1
        Me.GridEX_FilesDataRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.uibtnLookupRemove)
        Me.Panel3.Controls.Add(Me.uiBtnLookupCreate)
        Me.Panel3.Controls.Add(Me.UiBtnAllContacts)
        Me.Panel3.Controls.Add(Me.uiBtnLookupSave)
        Me.Panel3.Controls.Add(Me.uiBtnLookupEdit)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(553, 23)
        Me.Panel3.TabIndex = 2
        Me.Panel3.Visible = False
        '
        'uibtnLookupRemove
        '
        Me.uibtnLookupRemove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnLookupRemove.Location = New System.Drawing.Point(261, 0)
        Me.uibtnLookupRemove.Name = "uibtnLookupRemove"
        Me.uibtnLookupRemove.Size = New System.Drawing.Size(70, 23)
        Me.uibtnLookupRemove.TabIndex = 8
        Me.uibtnLookupRemove.Text = "Remove"
        '
        'uiBtnLookupCreate
        '
        Me.uiBtnLookupCreate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnLookupCreate.Location = New System.Drawing.Point(333, 0)
        Me.uiBtnLookupCreate.Name = "uiBtnLookupCreate"
        Me.uiBtnLookupCreate.Size = New System.Drawing.Size(70, 23)
        Me.uiBtnLookupCreate.TabIndex = 7
        Me.uiBtnLookupCreate.Text = "Create"
        '
        'UiBtnAllContacts
        '
        Me.UiBtnAllContacts.Dock = System.Windows.Forms.DockStyle.Left
        Me.UiBtnAllContacts.Location = New System.Drawing.Point(0, 0)
        Me.UiBtnAllContacts.Name = "UiBtnAllContacts"
        Me.UiBtnAllContacts.Size = New System.Drawing.Size(130, 23)
        Me.UiBtnAllContacts.TabIndex = 6
        Me.UiBtnAllContacts.Text = "Lookup All Contacts"
        '
        'uiBtnLookupSave
        '
        Me.uiBtnLookupSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnLookupSave.Location = New System.Drawing.Point(405, 0)
        Me.uiBtnLookupSave.Name = "uiBtnLookupSave"
        Me.uiBtnLookupSave.Size = New System.Drawing.Size(70, 23)
        Me.uiBtnLookupSave.TabIndex = 5
        Me.uiBtnLookupSave.Text = "Save"
        '
        'uiBtnLookupEdit
        '
        Me.uiBtnLookupEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnLookupEdit.BackColor = System.Drawing.Color.White
        Me.uiBtnLookupEdit.Location = New System.Drawing.Point(477, 0)
        Me.uiBtnLookupEdit.Name = "uiBtnLookupEdit"
        Me.uiBtnLookupEdit.Size = New System.Drawing.Size(70, 23)
        Me.uiBtnLookupEdit.TabIndex = 4
        Me.uiBtnLookupEdit.Text = "Edit"
        '
        'UiTPFavorites
        '
        Me.UiTPFavorites.Controls.Add(Me.GridEX_Favorites)
        Me.UiTPFavorites.ImageIndex = 104
        Me.UiTPFavorites.Location = New System.Drawing.Point(1, 43)
        Me.UiTPFavorites.Name = "UiTPFavorites"
        Me.UiTPFavorites.Size = New System.Drawing.Size(150, 147)
        Me.UiTPFavorites.TabStop = True
        Me.UiTPFavorites.Text = "Favorites"
        '
        'GridEX_Favorites
        '
        Me.GridEX_Favorites.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Favorites.ColumnAutoResize = True
        Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_Favorites_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Favorites_DesignTimeLayout.LayoutString")
        Me.GridEX_Favorites.DesignTimeLayout = GridEX_Favorites_DesignTimeLayout
        Me.GridEX_Favorites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Favorites.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Favorites.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextColumn
        Me.GridEX_Favorites.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Favorites.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Favorites.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Favorites.GroupByBoxVisible = False
        Me.GridEX_Favorites.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Favorites.ImageList = Me.imgListGrid
        Me.GridEX_Favorites.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Favorites.Name = "GridEX_Favorites"
        Me.GridEX_Favorites.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Default
        Me.GridEX_Favorites.Size = New System.Drawing.Size(150, 147)
        Me.GridEX_Favorites.TabIndex = 1
        Me.GridEX_Favorites.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGrid_Add, Me.mnuGrid_Remove, Me.mnuGrid_RemoveAll, Me.mnuGrid_CustomizeColumns, Me.mnuGrid_ColumnHeaders, Me.mnuGrid_LookupsRemove, Me.mnuGrid_LookupsCreate, Me.mnuGrid_LookupsSave, Me.mnuGrid_LookupsEdit, Me.mnuGrid_LookupsRemoveAll, Me.mnuGrid_LookupsButtons, Me.mnuTab_Placement, Me.mnuTab_Placement_Bottom, Me.mnuTab_Placement_Right, Me.mnuTab_Placement_Left, Me.mnuTab_Placement_Top})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu, Me.UiContextMenuLookups})
        Me.UiCommandManager1.Id = New System.Guid("745c52d1-c996-4285-ab05-e472825b1f25")
        Me.UiCommandManager1.ImageList = Me.ImageListMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'mnuGrid_Add
        '
        Me.mnuGrid_Add.ImageIndex = 104
        Me.mnuGrid_Add.Key = "mnuGrid_Add"
        Me.mnuGrid_Add.Name = "mnuGrid_Add"
        Me.mnuGrid_Add.Text = "Add to favorites"
        '
        'mnuGrid_Remove
        '
        Me.mnuGrid_Remove.ImageIndex = 94
        Me.mnuGrid_Remove.Key = "mnuGrid_Remove"
        Me.mnuGrid_Remove.Name = "mnuGrid_Remove"
        Me.mnuGrid_Remove.Text = "Remove"
        '
        'mnuGrid_RemoveAll
        '
        Me.mnuGrid_RemoveAll.Key = "mnuGrid_RemoveAll"
        Me.mnuGrid_RemoveAll.Name = "mnuGrid_RemoveAll"
        Me.mnuGrid_RemoveAll.Text = "Remove All..."
        '
        'mnuGrid_CustomizeColumns
        '
        Me.mnuGrid_CustomizeColumns.ImageIndex = 68
        Me.mnuGrid_CustomizeColumns.Key = "mnuGrid_CustomizeColumns"
        Me.mnuGrid_CustomizeColumns.Name = "mnuGrid_CustomizeColumns"
        Me.mnuGrid_CustomizeColumns.Text = "Customize Columns"
        '
        'mnuGrid_ColumnHeaders
        '
        Me.mnuGrid_ColumnHeaders.Key = "mnuGrid_ColumnHeaders"
        Me.mnuGrid_ColumnHeaders.Name = "mnuGrid_ColumnHeaders"
        Me.mnuGrid_ColumnHeaders.Text = "Column Headers"
        '
        'mnuGrid_LookupsRemove
        '
        Me.mnuGrid_LookupsRemove.ImageIndex = 94
        Me.mnuGrid_LookupsRemove.Key = "mnuGrid_LookupsRemove"
        Me.mnuGrid_LookupsRemove.Name = "mnuGrid_LookupsRemove"
        Me.mnuGrid_LookupsRemove.Text = "Remove..."
        '
        'mnuGrid_LookupsCreate
        '
        Me.mnuGrid_LookupsCreate.ImageIndex = 67
        Me.mnuGrid_LookupsCreate.Key = "mnuGrid_LookupsCreate"
        Me.mnuGrid_LookupsCreate.Name = "mnuGrid_LookupsCreate"
        Me.mnuGrid_LookupsCreate.Text = "Create Lookup..."
        '
        'mnuGrid_LookupsSave
        '
        Me.mnuGrid_LookupsSave.ImageIndex = 2
        Me.mnuGrid_LookupsSave.Key = "mnuGrid_LookupsSave"
        Me.mnuGrid_LookupsSave.Name = "mnuGrid_LookupsSave"
        Me.mnuGrid_LookupsSave.Text = "Save..."
        '
        'mnuGrid_LookupsEdit
        '
        Me.mnuGrid_LookupsEdit.Key = "mnuGrid_LookupsEdit"
        Me.mnuGrid_LookupsEdit.Name = "mnuGrid_LookupsEdit"
        Me.mnuGrid_LookupsEdit.Text = "Edit..."
        '
        'mnuGrid_LookupsRemoveAll
        '
        Me.mnuGrid_LookupsRemoveAll.Key = "mnuGrid_LookupsRemoveAll"
        Me.mnuGrid_LookupsRemoveAll.Name = "mnuGrid_LookupsRemoveAll"
        Me.mnuGrid_LookupsRemoveAll.Text = "Remove All"
        '
        'mnuGrid_LookupsButtons
        '
        Me.mnuGrid_LookupsButtons.ImageIndex = 101
        Me.mnuGrid_LookupsButtons.Key = "mnuGrid_LookupsButtons"
        Me.mnuGrid_LookupsButtons.Name = "mnuGrid_LookupsButtons"
        Me.mnuGrid_LookupsButtons.Text = "Show Toolbar"
        '
        'mnuTab_Placement
        '
        Me.mnuTab_Placement.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuTab_Placement_Top1, Me.mnuTab_Placement_Right1, Me.mnuTab_Placement_Bottom1, Me.mnuTab_Placement_Left1})
        Me.mnuTab_Placement.Key = "mnuTab_Placement"
        Me.mnuTab_Placement.Name = "mnuTab_Placement"
        Me.mnuTab_Placement.Text = "Tab Placement"
        '
        'mnuTab_Placement_Top1
        '
        Me.mnuTab_Placement_Top1.Key = "mnuTab_Placement_Top"
        Me.mnuTab_Placement_Top1.Name = "mnuTab_Placement_Top1"
        '
        'mnuTab_Placement_Right1
        '
        Me.mnuTab_Placement_Right1.Key = "mnuTab_Placement_Right"
        Me.mnuTab_Placement_Right1.Name = "mnuTab_Placement_Right1"
        '
        'mnuTab_Placement_Bottom1
        '
        Me.mnuTab_Placement_Bottom1.Key = "mnuTab_Placement_Bottom"
        Me.mnuTab_Placement_Bottom1.Name = "mnuTab_Placement_Bottom1"
        '
        'mnuTab_Placement_Left1
        '
        Me.mnuTab_Placement_Left1.Key = "mnuTab_Placement_Left"
        Me.mnuTab_Placement_Left1.Name = "mnuTab_Placement_Left1"
        '
        'mnuTab_Placement_Bottom
        '
        Me.mnuTab_Placement_Bottom.Key = "mnuTab_Placement_Bottom"
        Me.mnuTab_Placement_Bottom.Name = "mnuTab_Placement_Bottom"
        Me.mnuTab_Placement_Bottom.Text = "Bottom"
        '
        'mnuTab_Placement_Right
        '
        Me.mnuTab_Placement_Right.Key = "mnuTab_Placement_Right"
        Me.mnuTab_Placement_Right.Name = "mnuTab_Placement_Right"
        Me.mnuTab_Placement_Right.Text = "Right"
        '
        'mnuTab_Placement_Left
        '
        Me.mnuTab_Placement_Left.Key = "mnuTab_Placement_Left"
        Me.mnuTab_Placement_Left.Name = "mnuTab_Placement_Left"
        Me.mnuTab_Placement_Left.Text = "Left"
        '
        'mnuTab_Placement_Top
        '
        Me.mnuTab_Placement_Top.Key = "mnuTab_Placement_Top"
        Me.mnuTab_Placement_Top.Name = "mnuTab_Placement_Top"
        Me.mnuTab_Placement_Top.Text = "Top"
        '
        'UiContextMenu
        '
        Me.UiContextMenu.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuFavorites_Add1, Me.mnuFavorites_Remove1, Me.Separator1, Me.mnuRemoveAll1, Me.Separator2, Me.mnuTab_Placement1, Me.mnuGrid_showHeaders1, Me.mnuGrid_CustomizeColumns1})
        Me.UiContextMenu.Key = "ContextMenu1"
        '
        'mnuFavorites_Add1
        '
        Me.mnuFavorites_Add1.Key = "mnuGrid_Add"
        Me.mnuFavorites_Add1.Name = "mnuFavorites_Add1"
        '
        'mnuFavorites_Remove1
        '
        Me.mnuFavorites_Remove1.Key = "mnuGrid_Remove"
        Me.mnuFavorites_Remove1.Name = "mnuFavorites_Remove1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuRemoveAll1
        '
        Me.mnuRemoveAll1.Key = "mnuGrid_RemoveAll"
        Me.mnuRemoveAll1.Name = "mnuRemoveAll1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuTab_Placement1
        '
        Me.mnuTab_Placement1.Key = "mnuTab_Placement"
        Me.mnuTab_Placement1.Name = "mnuTab_Placement1"
        '
        'mnuGrid_showHeaders1
        '
        Me.mnuGrid_showHeaders1.Key = "mnuGrid_ColumnHeaders"
        Me.mnuGrid_showHeaders1.Name = "mnuGrid_showHeaders1"
        '
        'mnuGrid_CustomizeColumns1
        '
        Me.mnuGrid_CustomizeColumns1.Key = "mnuGrid_CustomizeColumns"
        Me.mnuGrid_CustomizeColumns1.Name = "mnuGrid_CustomizeColumns1"
        '
        'UiContextMenuLookups
        '
        Me.UiContextMenuLookups.CommandManager = Me.UiCommandManager1
        Me.UiContextMenuLookups.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGrid_LookupsCreate1, Me.mnuGrid_LookupsSave1, Me.mnuGrid_LookupsRemove1, Me.Separator3, Me.mnuGrid_LookupsRemoveAll1, Me.Separator4, Me.mnuTab_Placement2, Me.mnuGrid_LookupsButtons1})
        Me.UiContextMenuLookups.Key = "ContextMenu2"
        '
        'mnuGrid_LookupsCreate1
        '
        Me.mnuGrid_LookupsCreate1.Key = "mnuGrid_LookupsCreate"
        Me.mnuGrid_LookupsCreate1.Name = "mnuGrid_LookupsCreate1"
        '
        'mnuGrid_LookupsSave1
        '
        Me.mnuGrid_LookupsSave1.Key = "mnuGrid_LookupsSave"
        Me.mnuGrid_LookupsSave1.Name = "mnuGrid_LookupsSave1"
        '
        'mnuGrid_LookupsRemove1
        '
        Me.mnuGrid_LookupsRemove1.Key = "mnuGrid_LookupsRemove"
        Me.mnuGrid_LookupsRemove1.Name = "mnuGrid_LookupsRemove1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuGrid_LookupsRemoveAll1
        '
        Me.mnuGrid_LookupsRemoveAll1.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuGrid_LookupsRemoveAll1.Key = "mnuGrid_LookupsRemoveAll"
        Me.mnuGrid_LookupsRemoveAll1.Name = "mnuGrid_LookupsRemoveAll1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuTab_Placement2
        '
        Me.mnuTab_Placement2.Key = "mnuTab_Placement"
        Me.mnuTab_Placement2.Name = "mnuTab_Placement2"
        '
        'mnuGrid_LookupsButtons1
        '
        Me.mnuGrid_LookupsButtons1.Key = "mnuGrid_LookupsButtons"
        Me.mnuGrid_LookupsButtons1.Name = "mnuGrid_LookupsButtons1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(152, 0)
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "sch"
        Me.saveFileDialog1.FileName = "appointments1.sch"
        Me.saveFileDialog1.Filter = "Appointment Files|*.sch|All Files| *.*"
        Me.saveFileDialog1.Title = "Schedule"
        '
        'usrNavigationGallanex
        '
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "usrNavigationGallanex"
        Me.Size = New System.Drawing.Size(152, 191)
        CType(Me.GridEX_Lookups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTPLookups.ResumeLayout(False)
        Me.UiTPQueries.ResumeLayout(False)
        CType(Me.GridEX_FilesDataRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.UiTPFavorites.ResumeLayout(False)
        CType(Me.GridEX_Favorites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuLookups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
