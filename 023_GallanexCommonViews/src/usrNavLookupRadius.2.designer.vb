Partial Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrNavLookupRadius))
        Dim GridEX_Previous_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Favorites_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Radius_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.GridEX_Previous = New Janus.Windows.GridEX.GridEX
        Me.imgListGrid_v16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.GridEX_Favorites = New Janus.Windows.GridEX.GridEX
        Me.GridEX_Radius = New Janus.Windows.GridEX.GridEX
        Me.GeoDataSet = New System.Data.DataSet
        Me.GeoTable = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.pnlRadiusTop = New System.Windows.Forms.Panel
        Me.lblNumberOfUnits = New System.Windows.Forms.Label
        Me.uitbarNumberOfUnits = New DevExpress.XtraEditors.TrackBarControl
        Me.lblSlider1 = New System.Windows.Forms.Label
        Me.lblSlider2 = New System.Windows.Forms.Label
        Me.btnInstallGeocode = New DevExpress.XtraEditors.DropDownButton
        Me.ImageListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlRadiusBottom = New System.Windows.Forms.Panel
        Me.btnFilter = New DevExpress.XtraEditors.DropDownButton
        Me.btnLookup = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnMapIt = New DevExpress.XtraEditors.DropDownButton
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuGrid_Add = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuGrid_Remove = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.mnuGrid_RemoveAll = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.mnuGrid_CustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_CustomizeColumns")
        Me.mnuGrid_ColumnHeaders = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.nuGrid_Color = New Janus.Windows.UI.CommandBars.UICommand("nuGrid_Color")
        Me.mnu_moveUP = New Janus.Windows.UI.CommandBars.UICommand("mnu_moveUP")
        Me.mnu_moveDown = New Janus.Windows.UI.CommandBars.UICommand("mnu_moveDown")
        Me.UiContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuFavorites_Add1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuFavorites_Remove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnu_moveUP1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_moveUP")
        Me.mnu_moveDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnu_moveDown")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRemoveAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuGrid_showHeaders1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.nuGrid_Color1 = New Janus.Windows.UI.CommandBars.UICommand("nuGrid_Color")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuGrid_Add1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuGrid_Remove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuGrid_RemoveAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuGrid_ColumnHeaders1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.nuGrid_Color2 = New Janus.Windows.UI.CommandBars.UICommand("nuGrid_Color")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlRadius = New System.Windows.Forms.Panel
        Me.lblRadiusCondition = New System.Windows.Forms.Label
        Me.lblRadiusInstallmsg2 = New System.Windows.Forms.Label
        Me.lblRadiusInstallmsg1 = New System.Windows.Forms.Label
        Me.pnlTheme = New System.Windows.Forms.Panel
        Me.colorSelector1 = New Gallanex.Common.Classes.colorThemeSelector
        Me.pnlGeoTop = New System.Windows.Forms.Panel
        Me.btnRadius = New DevExpress.XtraEditors.DropDownButton
        Me.btnFavorites = New DevExpress.XtraEditors.DropDownButton
        Me.btnPrevious = New DevExpress.XtraEditors.DropDownButton
        Me.imgListGrid_v17 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.xtpPrevious = New DevExpress.XtraTab.XtraTabPage
        Me.xtpFavorites = New DevExpress.XtraTab.XtraTabPage
        Me.xtpRadius = New DevExpress.XtraTab.XtraTabPage
        Me.xtpTheme = New DevExpress.XtraTab.XtraTabPage
        CType(Me.GridEX_Previous, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_Favorites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_Radius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeoDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeoTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRadiusTop.SuspendLayout()
        CType(Me.uitbarNumberOfUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uitbarNumberOfUnits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRadiusBottom.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRadius.SuspendLayout()
        Me.pnlTheme.SuspendLayout()
        Me.pnlGeoTop.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.xtpPrevious.SuspendLayout()
        Me.xtpFavorites.SuspendLayout()
        Me.xtpRadius.SuspendLayout()
        Me.xtpTheme.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_Previous
        '
        Me.GridEX_Previous.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Previous.BuiltInTextsData = resources.GetString("GridEX_Previous.BuiltInTextsData")
        Me.GridEX_Previous.ColumnAutoResize = True
        Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX_Previous.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX_Previous.ColumnSetNavigation = Janus.Windows.GridEX.ColumnSetNavigation.Automatic
        GridEX_Previous_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Previous_DesignTimeLayout.LayoutString")
        Me.GridEX_Previous.DesignTimeLayout = GridEX_Previous_DesignTimeLayout
        Me.GridEX_Previous.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Previous.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextControl
        Me.GridEX_Previous.FilterRowFormatStyle.BackColor = System.Drawing.Color.Yellow
        Me.GridEX_Previous.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Previous.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Solid
        Me.GridEX_Previous.FocusCellFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_Previous.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Previous.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Previous.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Previous.GroupByBoxVisible = False
        Me.GridEX_Previous.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Previous.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Previous.ImageList = Me.imgListGrid_v16
        Me.GridEX_Previous.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Previous.Name = "GridEX_Previous"
        Me.GridEX_Previous.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Previous.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GridEX_Previous.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Previous.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Previous.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Solid
        Me.GridEX_Previous.SelectedFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_Previous.Size = New System.Drawing.Size(228, 307)
        Me.GridEX_Previous.TabIndex = 0
        Me.GridEX_Previous.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Previous.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'imgListGrid_v16
        '
        Me.imgListGrid_v16.ImageStream = CType(resources.GetObject("imgListGrid_v16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListGrid_v16.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListGrid_v16.Images.SetKeyName(0, "Nav_Contact.png")
        Me.imgListGrid_v16.Images.SetKeyName(1, "Nav_Company.png")
        Me.imgListGrid_v16.Images.SetKeyName(2, "Nav_group.png")
        Me.imgListGrid_v16.Images.SetKeyName(3, "Nav_Opportunity.png")
        '
        'ImageListTabs
        '
        Me.ImageListTabs.ImageStream = CType(resources.GetObject("ImageListTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTabs.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListTabs.Images.SetKeyName(0, "tb_LM_Previous.png")
        Me.ImageListTabs.Images.SetKeyName(1, "tb_LM_Radius.png")
        Me.ImageListTabs.Images.SetKeyName(2, "tb_LM_Favortite.png")
        '
        'GridEX_Favorites
        '
        Me.GridEX_Favorites.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX_Favorites.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_Favorites_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Favorites_DesignTimeLayout.LayoutString")
        Me.GridEX_Favorites.DesignTimeLayout = GridEX_Favorites_DesignTimeLayout
        Me.GridEX_Favorites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Favorites.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextControl
        Me.GridEX_Favorites.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Favorites.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Favorites.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Favorites.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Favorites.GroupByBoxVisible = False
        Me.GridEX_Favorites.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Favorites.ImageList = Me.imgListGrid_v16
        Me.GridEX_Favorites.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Favorites.Name = "GridEX_Favorites"
        Me.GridEX_Favorites.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.ObjectDefined
        Me.GridEX_Favorites.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Favorites.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Favorites.Size = New System.Drawing.Size(228, 307)
        Me.GridEX_Favorites.TabIndex = 1
        '
        'GridEX_Radius
        '
        Me.GridEX_Radius.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Radius.ColumnAutoResize = True
        Me.GridEX_Radius.DataSource = Me.GeoDataSet
        GridEX_Radius_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Radius_DesignTimeLayout.LayoutString")
        Me.GridEX_Radius.DesignTimeLayout = GridEX_Radius_DesignTimeLayout
        Me.GridEX_Radius.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Radius.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextControl
        Me.GridEX_Radius.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Radius.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Radius.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Radius.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Radius.GroupByBoxVisible = False
        Me.GridEX_Radius.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Radius.ImageList = Me.imgListGrid_v16
        Me.GridEX_Radius.Location = New System.Drawing.Point(0, 59)
        Me.GridEX_Radius.Name = "GridEX_Radius"
        Me.GridEX_Radius.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Radius.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Radius.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Radius.Size = New System.Drawing.Size(228, 216)
        Me.GridEX_Radius.TabIndex = 46
        '
        'GeoDataSet
        '
        Me.GeoDataSet.DataSetName = "GeoDataSet"
        Me.GeoDataSet.Tables.AddRange(New System.Data.DataTable() {Me.GeoTable})
        '
        'GeoTable
        '
        Me.GeoTable.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8})
        Me.GeoTable.TableName = "GeoTable"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Contact"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Company"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Distance"
        Me.DataColumn3.DataType = GetType(Integer)
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ID"
        Me.DataColumn4.DataType = GetType(System.Guid)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Entity"
        Me.DataColumn5.DataType = GetType(Object)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "City"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "State"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Zip"
        '
        'pnlRadiusTop
        '
        Me.pnlRadiusTop.Controls.Add(Me.lblNumberOfUnits)
        Me.pnlRadiusTop.Controls.Add(Me.uitbarNumberOfUnits)
        Me.pnlRadiusTop.Controls.Add(Me.lblSlider1)
        Me.pnlRadiusTop.Controls.Add(Me.lblSlider2)
        Me.pnlRadiusTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRadiusTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlRadiusTop.Name = "pnlRadiusTop"
        Me.pnlRadiusTop.Size = New System.Drawing.Size(228, 59)
        Me.pnlRadiusTop.TabIndex = 47
        '
        'lblNumberOfUnits
        '
        Me.lblNumberOfUnits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumberOfUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblNumberOfUnits.ForeColor = System.Drawing.Color.Black
        Me.lblNumberOfUnits.Location = New System.Drawing.Point(3, 36)
        Me.lblNumberOfUnits.Name = "lblNumberOfUnits"
        Me.lblNumberOfUnits.Size = New System.Drawing.Size(230, 18)
        Me.lblNumberOfUnits.TabIndex = 45
        Me.lblNumberOfUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uitbarNumberOfUnits
        '
        Me.uitbarNumberOfUnits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uitbarNumberOfUnits.EditValue = 35
        Me.uitbarNumberOfUnits.Location = New System.Drawing.Point(15, 4)
        Me.uitbarNumberOfUnits.Name = "uitbarNumberOfUnits"
        Me.uitbarNumberOfUnits.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uitbarNumberOfUnits.Properties.LookAndFeel.SkinName = "Black"
        Me.uitbarNumberOfUnits.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uitbarNumberOfUnits.Properties.Maximum = 100
        Me.uitbarNumberOfUnits.Properties.ShowValueToolTip = True
        Me.uitbarNumberOfUnits.Properties.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarNumberOfUnits.Size = New System.Drawing.Size(171, 45)
        Me.uitbarNumberOfUnits.TabIndex = 49
        Me.uitbarNumberOfUnits.Value = 35
        '
        'lblSlider1
        '
        Me.lblSlider1.AutoSize = True
        Me.lblSlider1.BackColor = System.Drawing.Color.Transparent
        Me.lblSlider1.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblSlider1.Location = New System.Drawing.Point(3, 7)
        Me.lblSlider1.Name = "lblSlider1"
        Me.lblSlider1.Size = New System.Drawing.Size(13, 13)
        Me.lblSlider1.TabIndex = 46
        Me.lblSlider1.Text = "1"
        Me.lblSlider1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSlider2
        '
        Me.lblSlider2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlider2.AutoSize = True
        Me.lblSlider2.BackColor = System.Drawing.Color.Transparent
        Me.lblSlider2.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblSlider2.Location = New System.Drawing.Point(185, 7)
        Me.lblSlider2.Name = "lblSlider2"
        Me.lblSlider2.Size = New System.Drawing.Size(36, 13)
        Me.lblSlider2.TabIndex = 47
        Me.lblSlider2.Text = "100 m"
        '
        'btnInstallGeocode
        '
        Me.btnInstallGeocode.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnInstallGeocode.Appearance.Options.UseBackColor = True
        Me.btnInstallGeocode.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnInstallGeocode.Enabled = False
        Me.btnInstallGeocode.ImageOptions.ImageIndex = 2
        Me.btnInstallGeocode.ImageOptions.ImageList = Me.ImageListButtons
        Me.btnInstallGeocode.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnInstallGeocode.Location = New System.Drawing.Point(16, 190)
        Me.btnInstallGeocode.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnInstallGeocode.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnInstallGeocode.Name = "btnInstallGeocode"
        Me.btnInstallGeocode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnInstallGeocode.Size = New System.Drawing.Size(174, 47)
        Me.btnInstallGeocode.TabIndex = 203
        Me.btnInstallGeocode.Text = "Install radius fields and data"
        Me.btnInstallGeocode.Visible = False
        '
        'ImageListButtons
        '
        Me.ImageListButtons.ImageStream = CType(resources.GetObject("ImageListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListButtons.Images.SetKeyName(0, "tb_LM_Previous.png")
        Me.ImageListButtons.Images.SetKeyName(1, "tb_LM_Favortite.png")
        Me.ImageListButtons.Images.SetKeyName(2, "tb_LM_Radius.png")
        Me.ImageListButtons.Images.SetKeyName(3, "tb_Mapit.png")
        Me.ImageListButtons.Images.SetKeyName(4, "tb_Sign.png")
        Me.ImageListButtons.Images.SetKeyName(5, "tb_Fields.png")
        Me.ImageListButtons.Images.SetKeyName(6, "OpportunityListPlus_Filter.ico")
        Me.ImageListButtons.Images.SetKeyName(7, "tb_Mapit_green.png")
        '
        'pnlRadiusBottom
        '
        Me.pnlRadiusBottom.Controls.Add(Me.btnFilter)
        Me.pnlRadiusBottom.Controls.Add(Me.btnLookup)
        Me.pnlRadiusBottom.Controls.Add(Me.uiBtnMapIt)
        Me.pnlRadiusBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlRadiusBottom.Location = New System.Drawing.Point(0, 275)
        Me.pnlRadiusBottom.Name = "pnlRadiusBottom"
        Me.pnlRadiusBottom.Size = New System.Drawing.Size(228, 32)
        Me.pnlRadiusBottom.TabIndex = 48
        '
        'btnFilter
        '
        Me.btnFilter.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnFilter.ImageOptions.ImageIndex = 6
        Me.btnFilter.ImageOptions.ImageList = Me.ImageListButtons
        Me.btnFilter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFilter.Location = New System.Drawing.Point(84, 4)
        Me.btnFilter.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnFilter.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnFilter.Size = New System.Drawing.Size(79, 25)
        Me.btnFilter.TabIndex = 204
        Me.btnFilter.Text = "Filter"
        '
        'btnLookup
        '
        Me.btnLookup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLookup.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnLookup.Enabled = False
        Me.btnLookup.ImageOptions.ImageIndex = 0
        Me.btnLookup.ImageOptions.ImageList = Me.ImageListButtons
        Me.btnLookup.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnLookup.Location = New System.Drawing.Point(163, 4)
        Me.btnLookup.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnLookup.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnLookup.Size = New System.Drawing.Size(61, 25)
        Me.btnLookup.TabIndex = 203
        Me.btnLookup.Text = "Lookup"
        '
        'uiBtnMapIt
        '
        Me.uiBtnMapIt.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.uiBtnMapIt.ImageOptions.ImageIndex = 7
        Me.uiBtnMapIt.ImageOptions.ImageList = Me.ImageListButtons
        Me.uiBtnMapIt.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnMapIt.Location = New System.Drawing.Point(1, 4)
        Me.uiBtnMapIt.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.uiBtnMapIt.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnMapIt.Name = "uiBtnMapIt"
        Me.uiBtnMapIt.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMapIt.Size = New System.Drawing.Size(83, 25)
        Me.uiBtnMapIt.TabIndex = 201
        Me.uiBtnMapIt.Text = "Map-It"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGrid_Add, Me.mnuGrid_Remove, Me.mnuGrid_RemoveAll, Me.mnuGrid_CustomizeColumns, Me.mnuGrid_ColumnHeaders, Me.nuGrid_Color, Me.mnu_moveUP, Me.mnu_moveDown})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu, Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("745c52d1-c996-4285-ab05-e472825b1f25")
        Me.UiCommandManager1.ImageList = Me.ImageListButtons
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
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
        Me.mnuGrid_Add.ImageIndex = 1
        Me.mnuGrid_Add.Key = "mnuGrid_Add"
        Me.mnuGrid_Add.Name = "mnuGrid_Add"
        Me.mnuGrid_Add.Text = "Add to favorites"
        '
        'mnuGrid_Remove
        '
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
        Me.mnuGrid_CustomizeColumns.ImageKey = "tb_Fields.png"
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
        'nuGrid_Color
        '
        Me.nuGrid_Color.Key = "nuGrid_Color"
        Me.nuGrid_Color.Name = "nuGrid_Color"
        Me.nuGrid_Color.Text = "Set Color"
        '
        'mnu_moveUP
        '
        Me.mnu_moveUP.Key = "mnu_moveUP"
        Me.mnu_moveUP.Name = "mnu_moveUP"
        Me.mnu_moveUP.Text = "Move Up"
        '
        'mnu_moveDown
        '
        Me.mnu_moveDown.Key = "mnu_moveDown"
        Me.mnu_moveDown.Name = "mnu_moveDown"
        Me.mnu_moveDown.Text = "Move Down"
        '
        'UiContextMenu
        '
        Me.UiContextMenu.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuFavorites_Add1, Me.mnuFavorites_Remove1, Me.Separator1, Me.mnu_moveUP1, Me.mnu_moveDown1, Me.Separator5, Me.mnuRemoveAll1, Me.Separator2, Me.mnuGrid_showHeaders1, Me.nuGrid_Color1})
        Me.UiContextMenu.Key = "ContextMenuFavorites"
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
        'mnu_moveUP1
        '
        Me.mnu_moveUP1.Key = "mnu_moveUP"
        Me.mnu_moveUP1.Name = "mnu_moveUP1"
        '
        'mnu_moveDown1
        '
        Me.mnu_moveDown1.Key = "mnu_moveDown"
        Me.mnu_moveDown1.Name = "mnu_moveDown1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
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
        'mnuGrid_showHeaders1
        '
        Me.mnuGrid_showHeaders1.Key = "mnuGrid_ColumnHeaders"
        Me.mnuGrid_showHeaders1.Name = "mnuGrid_showHeaders1"
        '
        'nuGrid_Color1
        '
        Me.nuGrid_Color1.Key = "nuGrid_Color"
        Me.nuGrid_Color1.Name = "nuGrid_Color1"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGrid_Add1, Me.mnuGrid_Remove1, Me.Separator6, Me.mnuGrid_RemoveAll1, Me.Separator7, Me.mnuGrid_ColumnHeaders1, Me.nuGrid_Color2})
        Me.UiContextMenu1.Key = "ContextMenuPrevious"
        '
        'mnuGrid_Add1
        '
        Me.mnuGrid_Add1.Key = "mnuGrid_Add"
        Me.mnuGrid_Add1.Name = "mnuGrid_Add1"
        '
        'mnuGrid_Remove1
        '
        Me.mnuGrid_Remove1.Key = "mnuGrid_Remove"
        Me.mnuGrid_Remove1.Name = "mnuGrid_Remove1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuGrid_RemoveAll1
        '
        Me.mnuGrid_RemoveAll1.Key = "mnuGrid_RemoveAll"
        Me.mnuGrid_RemoveAll1.Name = "mnuGrid_RemoveAll1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuGrid_ColumnHeaders1
        '
        Me.mnuGrid_ColumnHeaders1.Key = "mnuGrid_ColumnHeaders"
        Me.mnuGrid_ColumnHeaders1.Name = "mnuGrid_ColumnHeaders1"
        '
        'nuGrid_Color2
        '
        Me.nuGrid_Color2.Key = "nuGrid_Color"
        Me.nuGrid_Color2.Name = "nuGrid_Color2"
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
        Me.TopRebar1.Size = New System.Drawing.Size(230, 0)
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "sch"
        Me.saveFileDialog1.FileName = "appointments1.sch"
        Me.saveFileDialog1.Filter = "Appointment Files|*.sch|All Files| *.*"
        Me.saveFileDialog1.Title = "Schedule"
        '
        'pnlRadius
        '
        Me.pnlRadius.Controls.Add(Me.lblRadiusCondition)
        Me.pnlRadius.Controls.Add(Me.lblRadiusInstallmsg2)
        Me.pnlRadius.Controls.Add(Me.lblRadiusInstallmsg1)
        Me.pnlRadius.Controls.Add(Me.btnInstallGeocode)
        Me.pnlRadius.Controls.Add(Me.GridEX_Radius)
        Me.pnlRadius.Controls.Add(Me.pnlRadiusTop)
        Me.pnlRadius.Controls.Add(Me.pnlRadiusBottom)
        Me.pnlRadius.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRadius.Location = New System.Drawing.Point(0, 0)
        Me.pnlRadius.Name = "pnlRadius"
        Me.pnlRadius.Size = New System.Drawing.Size(228, 307)
        Me.pnlRadius.TabIndex = 202
        '
        'lblRadiusCondition
        '
        Me.lblRadiusCondition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRadiusCondition.BackColor = System.Drawing.Color.Transparent
        Me.lblRadiusCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblRadiusCondition.ForeColor = System.Drawing.Color.Black
        Me.lblRadiusCondition.Location = New System.Drawing.Point(2, 54)
        Me.lblRadiusCondition.Name = "lblRadiusCondition"
        Me.lblRadiusCondition.Size = New System.Drawing.Size(230, 18)
        Me.lblRadiusCondition.TabIndex = 50
        Me.lblRadiusCondition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRadiusInstallmsg2
        '
        Me.lblRadiusInstallmsg2.Location = New System.Drawing.Point(12, 139)
        Me.lblRadiusInstallmsg2.Name = "lblRadiusInstallmsg2"
        Me.lblRadiusInstallmsg2.Size = New System.Drawing.Size(183, 15)
        Me.lblRadiusInstallmsg2.TabIndex = 205
        Me.lblRadiusInstallmsg2.Text = "Click below to install radius fields."
        Me.lblRadiusInstallmsg2.Visible = False
        '
        'lblRadiusInstallmsg1
        '
        Me.lblRadiusInstallmsg1.Location = New System.Drawing.Point(13, 109)
        Me.lblRadiusInstallmsg1.Name = "lblRadiusInstallmsg1"
        Me.lblRadiusInstallmsg1.Size = New System.Drawing.Size(194, 28)
        Me.lblRadiusInstallmsg1.TabIndex = 204
        Me.lblRadiusInstallmsg1.Text = "Radius field such as longitude and latitude are not  installed."
        Me.lblRadiusInstallmsg1.Visible = False
        '
        'pnlTheme
        '
        Me.pnlTheme.Controls.Add(Me.colorSelector1)
        Me.pnlTheme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTheme.Location = New System.Drawing.Point(0, 0)
        Me.pnlTheme.Name = "pnlTheme"
        Me.pnlTheme.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.pnlTheme.Size = New System.Drawing.Size(228, 307)
        Me.pnlTheme.TabIndex = 204
        '
        'colorSelector1
        '
        Me.colorSelector1.BackColor = System.Drawing.Color.White
        Me.colorSelector1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.colorSelector1.Location = New System.Drawing.Point(5, 0)
        Me.colorSelector1.Name = "colorSelector1"
        Me.colorSelector1.Size = New System.Drawing.Size(223, 307)
        Me.colorSelector1.TabIndex = 13
        '
        'pnlGeoTop
        '
        Me.pnlGeoTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlGeoTop.Controls.Add(Me.btnRadius)
        Me.pnlGeoTop.Controls.Add(Me.btnFavorites)
        Me.pnlGeoTop.Controls.Add(Me.btnPrevious)
        Me.pnlGeoTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGeoTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlGeoTop.Name = "pnlGeoTop"
        Me.pnlGeoTop.Size = New System.Drawing.Size(230, 22)
        Me.pnlGeoTop.TabIndex = 221
        '
        'btnRadius
        '
        Me.btnRadius.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRadius.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnRadius.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRadius.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnRadius.Appearance.Options.UseBackColor = True
        Me.btnRadius.Appearance.Options.UseFont = True
        Me.btnRadius.Appearance.Options.UseForeColor = True
        Me.btnRadius.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnRadius.ImageOptions.ImageIndex = 1
        Me.btnRadius.ImageOptions.ImageList = Me.ImageListTabs
        Me.btnRadius.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRadius.Location = New System.Drawing.Point(141, 1)
        Me.btnRadius.LookAndFeel.SkinName = "Caramel"
        Me.btnRadius.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnRadius.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnRadius.Name = "btnRadius"
        Me.btnRadius.Size = New System.Drawing.Size(89, 20)
        Me.btnRadius.TabIndex = 232
        Me.btnRadius.Text = "Radius"
        '
        'btnFavorites
        '
        Me.btnFavorites.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnFavorites.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFavorites.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnFavorites.Appearance.Options.UseBackColor = True
        Me.btnFavorites.Appearance.Options.UseFont = True
        Me.btnFavorites.Appearance.Options.UseForeColor = True
        Me.btnFavorites.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnFavorites.ImageOptions.ImageIndex = 2
        Me.btnFavorites.ImageOptions.ImageList = Me.ImageListTabs
        Me.btnFavorites.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFavorites.Location = New System.Drawing.Point(71, 1)
        Me.btnFavorites.LookAndFeel.SkinName = "Caramel"
        Me.btnFavorites.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnFavorites.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnFavorites.Name = "btnFavorites"
        Me.btnFavorites.Size = New System.Drawing.Size(70, 20)
        Me.btnFavorites.TabIndex = 231
        Me.btnFavorites.Text = "Favorites"
        '
        'btnPrevious
        '
        Me.btnPrevious.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnPrevious.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnPrevious.Appearance.Options.UseBackColor = True
        Me.btnPrevious.Appearance.Options.UseFont = True
        Me.btnPrevious.Appearance.Options.UseForeColor = True
        Me.btnPrevious.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnPrevious.ImageOptions.ImageIndex = 0
        Me.btnPrevious.ImageOptions.ImageList = Me.ImageListTabs
        Me.btnPrevious.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrevious.Location = New System.Drawing.Point(1, 1)
        Me.btnPrevious.LookAndFeel.SkinName = "Caramel"
        Me.btnPrevious.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnPrevious.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(70, 20)
        Me.btnPrevious.TabIndex = 230
        Me.btnPrevious.Text = "Previous"
        '
        'imgListGrid_v17
        '
        Me.imgListGrid_v17.ImageStream = CType(resources.GetObject("imgListGrid_v17.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListGrid_v17.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListGrid_v17.Images.SetKeyName(0, "Nav_Contact.png")
        Me.imgListGrid_v17.Images.SetKeyName(1, "Nav_Company.png")
        Me.imgListGrid_v17.Images.SetKeyName(2, "Nav_group.png")
        Me.imgListGrid_v17.Images.SetKeyName(3, "Nav_Opportunity.png")
        '
        'TabControl1
        '
        Me.TabControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.TabControl1.Appearance.Options.UseBackColor = True
        Me.TabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.TabControl1.Location = New System.Drawing.Point(0, 22)
        Me.TabControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.xtpPrevious
        Me.TabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl1.Size = New System.Drawing.Size(230, 332)
        Me.TabControl1.TabIndex = 222
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.xtpPrevious, Me.xtpFavorites, Me.xtpRadius, Me.xtpTheme})
        '
        'xtpPrevious
        '
        Me.xtpPrevious.Controls.Add(Me.GridEX_Previous)
        Me.xtpPrevious.Name = "xtpPrevious"
        Me.xtpPrevious.Size = New System.Drawing.Size(228, 307)
        Me.xtpPrevious.Text = "Previous"
        '
        'xtpFavorites
        '
        Me.xtpFavorites.Controls.Add(Me.GridEX_Favorites)
        Me.xtpFavorites.Name = "xtpFavorites"
        Me.xtpFavorites.Size = New System.Drawing.Size(228, 307)
        Me.xtpFavorites.Text = "Favorites"
        '
        'xtpRadius
        '
        Me.xtpRadius.Controls.Add(Me.pnlRadius)
        Me.xtpRadius.Name = "xtpRadius"
        Me.xtpRadius.Size = New System.Drawing.Size(228, 307)
        Me.xtpRadius.Text = "Radius"
        '
        'xtpTheme
        '
        Me.xtpTheme.Controls.Add(Me.pnlTheme)
        Me.xtpTheme.Name = "xtpTheme"
        Me.xtpTheme.Size = New System.Drawing.Size(228, 307)
        Me.xtpTheme.Text = "Theme"
        '
        'usrNavLookupRadius
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlGeoTop)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "usrNavLookupRadius"
        Me.Size = New System.Drawing.Size(230, 354)
        CType(Me.GridEX_Previous, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_Favorites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_Radius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeoDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeoTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRadiusTop.ResumeLayout(False)
        Me.pnlRadiusTop.PerformLayout()
        CType(Me.uitbarNumberOfUnits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uitbarNumberOfUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRadiusBottom.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRadius.ResumeLayout(False)
        Me.pnlTheme.ResumeLayout(False)
        Me.pnlGeoTop.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.xtpPrevious.ResumeLayout(False)
        Me.xtpFavorites.ResumeLayout(False)
        Me.xtpRadius.ResumeLayout(False)
        Me.xtpTheme.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
