Partial Class usrNavLookup
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrNavLookup))
        Dim GridEX_Previous_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Favorites_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Favorites_DesignTimeLayout_Reference_0 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column11.ButtonImage")
        Dim GridEX_Favorites_DesignTimeLayout_Reference_1 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column11.HeaderImage")
        Dim GridEX_Radius_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.GridEX_Previous = New Janus.Windows.GridEX.GridEX
        Me.imgListGrid = New System.Windows.Forms.ImageList(Me.components)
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
        Me.pnlRadiusTop = New System.Windows.Forms.Panel
        Me.lblNumberOfUnits = New System.Windows.Forms.Label
        Me.uitbarNumberOfUnits = New DevExpress.XtraEditors.TrackBarControl
        Me.lblSlider1 = New System.Windows.Forms.Label
        Me.lblSlider2 = New System.Windows.Forms.Label
        Me.btnInstallGeocode = New DevExpress.XtraEditors.DropDownButton
        Me.ImageListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlRadiusBottom = New System.Windows.Forms.Panel
        Me.btnLookup = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnDriveIt = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnMapIt = New DevExpress.XtraEditors.DropDownButton
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuGrid_Add = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuGrid_Remove = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.mnuGrid_RemoveAll = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.mnuGrid_CustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_CustomizeColumns")
        Me.mnuGrid_ColumnHeaders = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.nuGrid_Color = New Janus.Windows.UI.CommandBars.UICommand("nuGrid_Color")
        Me.UiContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuFavorites_Add1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Add")
        Me.mnuFavorites_Remove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_Remove")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRemoveAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_RemoveAll")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuGrid_showHeaders1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGrid_ColumnHeaders")
        Me.nuGrid_Color1 = New Janus.Windows.UI.CommandBars.UICommand("nuGrid_Color")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlPrevious = New System.Windows.Forms.Panel
        Me.pnlRadius = New System.Windows.Forms.Panel
        Me.lblRadiusInstallmsg2 = New System.Windows.Forms.Label
        Me.lblRadiusInstallmsg1 = New System.Windows.Forms.Label
        Me.pnlFavorites = New System.Windows.Forms.Panel
        Me.pnlGeoTop = New System.Windows.Forms.Panel
        Me.btnRadius = New DevExpress.XtraEditors.DropDownButton
        Me.btnFavorites = New DevExpress.XtraEditors.DropDownButton
        Me.btnPrevious = New DevExpress.XtraEditors.DropDownButton
        Me.pnlGeoFill = New System.Windows.Forms.Panel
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
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrevious.SuspendLayout()
        Me.pnlRadius.SuspendLayout()
        Me.pnlFavorites.SuspendLayout()
        Me.pnlGeoTop.SuspendLayout()
        Me.pnlGeoFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_Previous
        '
        Me.GridEX_Previous.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Previous.BuiltInTextsData = resources.GetString("GridEX_Previous.BuiltInTextsData")
        Me.GridEX_Previous.ColumnAutoResize = True
        Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Previous.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Previous.ColumnSetNavigation = Janus.Windows.GridEX.ColumnSetNavigation.Column
        GridEX_Previous_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Previous_DesignTimeLayout.LayoutString")
        Me.GridEX_Previous.DesignTimeLayout = GridEX_Previous_DesignTimeLayout
        Me.GridEX_Previous.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Previous.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.GridEX_Previous.FilterRowFormatStyle.BackColor = System.Drawing.Color.Yellow
        Me.GridEX_Previous.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Previous.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.ForwardDiagonal
        Me.GridEX_Previous.FocusCellFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_Previous.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Previous.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Previous.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Previous.GroupByBoxVisible = False
        Me.GridEX_Previous.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Previous.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX_Previous.ImageList = Me.imgListGrid
        Me.GridEX_Previous.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Previous.Name = "GridEX_Previous"
        Me.GridEX_Previous.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Previous.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GridEX_Previous.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Previous.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Previous.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.ForwardDiagonal
        Me.GridEX_Previous.SelectedFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_Previous.Size = New System.Drawing.Size(204, 106)
        Me.GridEX_Previous.TabIndex = 0
        Me.GridEX_Previous.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEX_Previous.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'imgListGrid
        '
        Me.imgListGrid.ImageStream = CType(resources.GetObject("imgListGrid.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListGrid.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListGrid.Images.SetKeyName(0, "Nav_Contact.png")
        Me.imgListGrid.Images.SetKeyName(1, "Nav_Company.png")
        Me.imgListGrid.Images.SetKeyName(2, "Nav_group.png")
        Me.imgListGrid.Images.SetKeyName(3, "Nav_Opportunity.png")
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
        Me.GridEX_Favorites.ColumnAutoResize = True
        Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Favorites.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Favorites_DesignTimeLayout_Reference_0.Instance = CType(resources.GetObject("GridEX_Favorites_DesignTimeLayout_Reference_0.Instance"), Object)
        GridEX_Favorites_DesignTimeLayout_Reference_1.Instance = CType(resources.GetObject("GridEX_Favorites_DesignTimeLayout_Reference_1.Instance"), Object)
        GridEX_Favorites_DesignTimeLayout.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {GridEX_Favorites_DesignTimeLayout_Reference_0, GridEX_Favorites_DesignTimeLayout_Reference_1})
        GridEX_Favorites_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Favorites_DesignTimeLayout.LayoutString")
        Me.GridEX_Favorites.DesignTimeLayout = GridEX_Favorites_DesignTimeLayout
        Me.GridEX_Favorites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Favorites.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.GridEX_Favorites.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Favorites.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Favorites.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Favorites.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Favorites.GroupByBoxVisible = False
        Me.GridEX_Favorites.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX_Favorites.ImageList = Me.imgListGrid
        Me.GridEX_Favorites.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Favorites.Name = "GridEX_Favorites"
        Me.GridEX_Favorites.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Blue
        Me.GridEX_Favorites.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Favorites.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Favorites.Size = New System.Drawing.Size(193, 83)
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
        Me.GridEX_Radius.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.GridEX_Radius.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Radius.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_Radius.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Radius.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Radius.GroupByBoxVisible = False
        Me.GridEX_Radius.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX_Radius.ImageList = Me.imgListGrid
        Me.GridEX_Radius.Location = New System.Drawing.Point(0, 59)
        Me.GridEX_Radius.Name = "GridEX_Radius"
        Me.GridEX_Radius.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Radius.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Radius.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.GridEX_Radius.Size = New System.Drawing.Size(193, 81)
        Me.GridEX_Radius.TabIndex = 46
        Me.GridEX_Radius.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'GeoDataSet
        '
        Me.GeoDataSet.DataSetName = "GeoDataSet"
        Me.GeoDataSet.Tables.AddRange(New System.Data.DataTable() {Me.GeoTable})
        '
        'GeoTable
        '
        Me.GeoTable.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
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
        'pnlRadiusTop
        '
        Me.pnlRadiusTop.Controls.Add(Me.lblNumberOfUnits)
        Me.pnlRadiusTop.Controls.Add(Me.uitbarNumberOfUnits)
        Me.pnlRadiusTop.Controls.Add(Me.lblSlider1)
        Me.pnlRadiusTop.Controls.Add(Me.lblSlider2)
        Me.pnlRadiusTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRadiusTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlRadiusTop.Name = "pnlRadiusTop"
        Me.pnlRadiusTop.Size = New System.Drawing.Size(193, 59)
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
        Me.lblNumberOfUnits.Size = New System.Drawing.Size(195, 18)
        Me.lblNumberOfUnits.TabIndex = 45
        Me.lblNumberOfUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uitbarNumberOfUnits
        '
        Me.uitbarNumberOfUnits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uitbarNumberOfUnits.EditValue = Nothing
        Me.uitbarNumberOfUnits.Location = New System.Drawing.Point(15, 4)
        Me.uitbarNumberOfUnits.Name = "uitbarNumberOfUnits"
        Me.uitbarNumberOfUnits.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uitbarNumberOfUnits.Properties.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.uitbarNumberOfUnits.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uitbarNumberOfUnits.Properties.Maximum = 100
        Me.uitbarNumberOfUnits.Properties.ShowValueToolTip = True
        Me.uitbarNumberOfUnits.Properties.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarNumberOfUnits.Size = New System.Drawing.Size(136, 45)
        Me.uitbarNumberOfUnits.TabIndex = 49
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
        Me.lblSlider2.Location = New System.Drawing.Point(150, 7)
        Me.lblSlider2.Name = "lblSlider2"
        Me.lblSlider2.Size = New System.Drawing.Size(36, 13)
        Me.lblSlider2.TabIndex = 47
        Me.lblSlider2.Text = "100 m"
        '
        'btnInstallGeocode
        '
        Me.btnInstallGeocode.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnInstallGeocode.Appearance.Options.UseBackColor = True
        Me.btnInstallGeocode.Enabled = False
        Me.btnInstallGeocode.ImageIndex = 2
        Me.btnInstallGeocode.ImageList = Me.ImageListButtons
        Me.btnInstallGeocode.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnInstallGeocode.Location = New System.Drawing.Point(12, 136)
        Me.btnInstallGeocode.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnInstallGeocode.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnInstallGeocode.Name = "btnInstallGeocode"
        Me.btnInstallGeocode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnInstallGeocode.ShowArrowButton = False
        Me.btnInstallGeocode.Size = New System.Drawing.Size(174, 47)
        Me.btnInstallGeocode.TabIndex = 203
        Me.btnInstallGeocode.Text = "Open radius options"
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
        '
        'pnlRadiusBottom
        '
        Me.pnlRadiusBottom.Controls.Add(Me.btnLookup)
        Me.pnlRadiusBottom.Controls.Add(Me.uiBtnDriveIt)
        Me.pnlRadiusBottom.Controls.Add(Me.uiBtnMapIt)
        Me.pnlRadiusBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlRadiusBottom.Location = New System.Drawing.Point(0, 140)
        Me.pnlRadiusBottom.Name = "pnlRadiusBottom"
        Me.pnlRadiusBottom.Size = New System.Drawing.Size(193, 32)
        Me.pnlRadiusBottom.TabIndex = 48
        '
        'btnLookup
        '
        Me.btnLookup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLookup.Enabled = False
        Me.btnLookup.ImageIndex = 2
        Me.btnLookup.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnLookup.Location = New System.Drawing.Point(143, 4)
        Me.btnLookup.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnLookup.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnLookup.ShowArrowButton = False
        Me.btnLookup.Size = New System.Drawing.Size(53, 25)
        Me.btnLookup.TabIndex = 203
        Me.btnLookup.Text = "Lookup"
        '
        'uiBtnDriveIt
        '
        Me.uiBtnDriveIt.ImageIndex = 1
        Me.uiBtnDriveIt.ImageList = Me.ImageListButtons
        Me.uiBtnDriveIt.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDriveIt.Location = New System.Drawing.Point(72, 4)
        Me.uiBtnDriveIt.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.uiBtnDriveIt.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDriveIt.Name = "uiBtnDriveIt"
        Me.uiBtnDriveIt.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDriveIt.ShowArrowButton = False
        Me.uiBtnDriveIt.Size = New System.Drawing.Size(71, 25)
        Me.uiBtnDriveIt.TabIndex = 202
        Me.uiBtnDriveIt.Text = "Drive-It"
        '
        'uiBtnMapIt
        '
        Me.uiBtnMapIt.ImageIndex = 0
        Me.uiBtnMapIt.ImageList = Me.ImageListButtons
        Me.uiBtnMapIt.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnMapIt.Location = New System.Drawing.Point(1, 4)
        Me.uiBtnMapIt.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.uiBtnMapIt.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnMapIt.Name = "uiBtnMapIt"
        Me.uiBtnMapIt.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMapIt.ShowArrowButton = False
        Me.uiBtnMapIt.Size = New System.Drawing.Size(71, 25)
        Me.uiBtnMapIt.TabIndex = 201
        Me.uiBtnMapIt.Text = "Map-It"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuGrid_Add, Me.mnuGrid_Remove, Me.mnuGrid_RemoveAll, Me.mnuGrid_CustomizeColumns, Me.mnuGrid_ColumnHeaders, Me.nuGrid_Color})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu})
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
        'UiContextMenu
        '
        Me.UiContextMenu.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuFavorites_Add1, Me.mnuFavorites_Remove1, Me.Separator1, Me.mnuRemoveAll1, Me.Separator2, Me.mnuGrid_showHeaders1, Me.nuGrid_Color1})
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
        Me.TopRebar1.Size = New System.Drawing.Size(210, 0)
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
        'pnlPrevious
        '
        Me.pnlPrevious.Controls.Add(Me.GridEX_Previous)
        Me.pnlPrevious.Location = New System.Drawing.Point(2, 19)
        Me.pnlPrevious.Name = "pnlPrevious"
        Me.pnlPrevious.Size = New System.Drawing.Size(204, 106)
        Me.pnlPrevious.TabIndex = 201
        '
        'pnlRadius
        '
        Me.pnlRadius.Controls.Add(Me.lblRadiusInstallmsg2)
        Me.pnlRadius.Controls.Add(Me.lblRadiusInstallmsg1)
        Me.pnlRadius.Controls.Add(Me.btnInstallGeocode)
        Me.pnlRadius.Controls.Add(Me.GridEX_Radius)
        Me.pnlRadius.Controls.Add(Me.pnlRadiusTop)
        Me.pnlRadius.Controls.Add(Me.pnlRadiusBottom)
        Me.pnlRadius.Location = New System.Drawing.Point(2, 231)
        Me.pnlRadius.Name = "pnlRadius"
        Me.pnlRadius.Size = New System.Drawing.Size(193, 172)
        Me.pnlRadius.TabIndex = 202
        '
        'lblRadiusInstallmsg2
        '
        Me.lblRadiusInstallmsg2.Location = New System.Drawing.Point(12, 119)
        Me.lblRadiusInstallmsg2.Name = "lblRadiusInstallmsg2"
        Me.lblRadiusInstallmsg2.Size = New System.Drawing.Size(183, 15)
        Me.lblRadiusInstallmsg2.TabIndex = 205
        Me.lblRadiusInstallmsg2.Text = "Click below to install radius fields."
        Me.lblRadiusInstallmsg2.Visible = False
        '
        'lblRadiusInstallmsg1
        '
        Me.lblRadiusInstallmsg1.Location = New System.Drawing.Point(13, 86)
        Me.lblRadiusInstallmsg1.Name = "lblRadiusInstallmsg1"
        Me.lblRadiusInstallmsg1.Size = New System.Drawing.Size(194, 28)
        Me.lblRadiusInstallmsg1.TabIndex = 204
        Me.lblRadiusInstallmsg1.Text = "Radius field such as longitude and latitude are not  installed."
        Me.lblRadiusInstallmsg1.Visible = False
        '
        'pnlFavorites
        '
        Me.pnlFavorites.Controls.Add(Me.GridEX_Favorites)
        Me.pnlFavorites.Location = New System.Drawing.Point(6, 168)
        Me.pnlFavorites.Name = "pnlFavorites"
        Me.pnlFavorites.Size = New System.Drawing.Size(193, 83)
        Me.pnlFavorites.TabIndex = 203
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
        Me.pnlGeoTop.Size = New System.Drawing.Size(210, 22)
        Me.pnlGeoTop.TabIndex = 221
        '
        'btnRadius
        '
        Me.btnRadius.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnRadius.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRadius.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnRadius.Appearance.Options.UseBackColor = True
        Me.btnRadius.Appearance.Options.UseFont = True
        Me.btnRadius.Appearance.Options.UseForeColor = True
        Me.btnRadius.ImageIndex = 1
        Me.btnRadius.ImageList = Me.ImageListTabs
        Me.btnRadius.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRadius.Location = New System.Drawing.Point(143, 2)
        Me.btnRadius.LookAndFeel.SkinName = "Caramel"
        Me.btnRadius.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnRadius.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnRadius.Name = "btnRadius"
        Me.btnRadius.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnRadius.ShowArrowButton = False
        Me.btnRadius.Size = New System.Drawing.Size(63, 18)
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
        Me.btnFavorites.ImageIndex = 2
        Me.btnFavorites.ImageList = Me.ImageListTabs
        Me.btnFavorites.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFavorites.Location = New System.Drawing.Point(71, 2)
        Me.btnFavorites.LookAndFeel.SkinName = "Caramel"
        Me.btnFavorites.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnFavorites.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnFavorites.Name = "btnFavorites"
        Me.btnFavorites.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnFavorites.ShowArrowButton = False
        Me.btnFavorites.Size = New System.Drawing.Size(70, 18)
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
        Me.btnPrevious.ImageIndex = 0
        Me.btnPrevious.ImageList = Me.ImageListTabs
        Me.btnPrevious.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrevious.Location = New System.Drawing.Point(1, 2)
        Me.btnPrevious.LookAndFeel.SkinName = "Caramel"
        Me.btnPrevious.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnPrevious.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnPrevious.ShowArrowButton = False
        Me.btnPrevious.Size = New System.Drawing.Size(70, 18)
        Me.btnPrevious.TabIndex = 230
        Me.btnPrevious.Text = "Previous"
        '
        'pnlGeoFill
        '
        Me.pnlGeoFill.BackColor = System.Drawing.Color.Transparent
        Me.pnlGeoFill.Controls.Add(Me.pnlRadius)
        Me.pnlGeoFill.Controls.Add(Me.pnlPrevious)
        Me.pnlGeoFill.Controls.Add(Me.pnlFavorites)
        Me.pnlGeoFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGeoFill.Location = New System.Drawing.Point(0, 22)
        Me.pnlGeoFill.Name = "pnlGeoFill"
        Me.pnlGeoFill.Size = New System.Drawing.Size(210, 437)
        Me.pnlGeoFill.TabIndex = 233
        '
        'usrNavLookup
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.pnlGeoFill)
        Me.Controls.Add(Me.pnlGeoTop)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "usrNavLookup"
        Me.Size = New System.Drawing.Size(210, 459)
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
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrevious.ResumeLayout(False)
        Me.pnlRadius.ResumeLayout(False)
        Me.pnlFavorites.ResumeLayout(False)
        Me.pnlGeoTop.ResumeLayout(False)
        Me.pnlGeoFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
