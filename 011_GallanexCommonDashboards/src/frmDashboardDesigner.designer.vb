Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGauges
Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDashboardDesigner))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtbnOpenDesigner = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX()
        Me.cboDateUseTypes = New System.Windows.Forms.ComboBox()
        Me.cboDateFields = New System.Windows.Forms.ComboBox()
        Me.GridEX_DateRange = New Janus.Windows.GridEX.GridEX()
        Me.cboAppearanceName = New System.Windows.Forms.ComboBox()
        Me.txtTitleText = New System.Windows.Forms.TextBox()
        Me.cboPaletteName = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboValueField = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboValue = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboChartType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlScaleMode = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboXAxisMeasureUnit = New System.Windows.Forms.ComboBox()
        Me.cboXAxisGridUnit = New System.Windows.Forms.ComboBox()
        Me.cboXAxisScaleMode = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboArgument = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkShowInLegend = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowTitle = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlChartControl = New System.Windows.Forms.Panel()
        Me.txtLegendText = New System.Windows.Forms.TextBox()
        Me.cboPivotSkin = New System.Windows.Forms.ComboBox()
        Me.GridEX1PivotFields = New Janus.Windows.GridEX.GridEX()
        Me.pnlPivotControl = New System.Windows.Forms.Panel()
        Me.lstFieldsVisible = New System.Windows.Forms.ListBox()
        Me.lstFieldsAvailable = New System.Windows.Forms.ListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.pnlGridExControl = New System.Windows.Forms.Panel()
        Me.uiBtbnDashboardOptions = New System.Windows.Forms.Button()
        Me.uiBtnLayoutSaveAs = New System.Windows.Forms.Button()
        Me.uiBtnLayoutLoad = New System.Windows.Forms.Button()
        Me.chkDeferUpdate = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnUpdateDashboard = New System.Windows.Forms.Button()
        Me.lblRefreshing = New System.Windows.Forms.Label()
        Me.UsrPanelTablesSecurity = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.radOpportunity = New System.Windows.Forms.RadioButton()
        Me.radGroup = New System.Windows.Forms.RadioButton()
        Me.radCompany = New System.Windows.Forms.RadioButton()
        Me.chkPullTopLevelEntity = New DevExpress.XtraEditors.CheckEdit()
        Me.radContact = New System.Windows.Forms.RadioButton()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cboFilterBarPlacement = New System.Windows.Forms.ComboBox()
        Me.chkBorderDashboard = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBorderChart = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowFooter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowheader = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cboCustomTables = New System.Windows.Forms.ComboBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cboSecurityView = New System.Windows.Forms.ComboBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cboSecurityDesign = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cboSecurityEdit = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uiBtnClearCirteria = New System.Windows.Forms.Button()
        Me.pnlActivityOptions = New System.Windows.Forms.Panel()
        Me.chkACTOLEReader = New DevExpress.XtraEditors.CheckEdit()
        Me.chkActivityOther = New DevExpress.XtraEditors.CheckEdit()
        Me.chkActivityOnlyTimeless = New DevExpress.XtraEditors.CheckEdit()
        Me.chkActivityPrivate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkActivityCleared = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtbnOpenQuery = New System.Windows.Forms.Button()
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor()
        Me.GridEX = New Janus.Windows.GridEX.GridEX()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.uiBtnCreateSeries = New System.Windows.Forms.Button()
        Me.btnProperty = New System.Windows.Forms.Button()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.UsrPanelFilterOptions = New DevExpress.XtraEditors.GroupControl()
        Me.UsrPanelUsers = New DevExpress.XtraEditors.GroupControl()
        Me.UsrPanelDateRange = New DevExpress.XtraEditors.GroupControl()
        Me.pnlDesigner = New System.Windows.Forms.Panel()
        Me.pnlDashboardDesigner = New DevExpress.XtraEditors.GroupControl()
        Me.pnlDesingerChart = New DevExpress.XtraEditors.PanelControl()
        Me.pnlValueSummaryFunction = New System.Windows.Forms.Panel()
        Me.pnlDesingerPivot = New DevExpress.XtraEditors.PanelControl()
        Me.splitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlPivotFieldsCustomization = New System.Windows.Forms.Panel()
        Me.pnlDesingerGuage = New DevExpress.XtraEditors.PanelControl()
        Me.btnGuageStyleChooser = New System.Windows.Forms.Button()
        Me.btnGuageStyleManager = New System.Windows.Forms.Button()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlGuageControl = New System.Windows.Forms.Panel()
        Me.CheckEdit2 = New DevExpress.XtraEditors.CheckEdit()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pnlDesingerList = New DevExpress.XtraEditors.PanelControl()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectTeams1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuSelectAll = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectTeams = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.mnuSelectorRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScaleMode.SuspendLayout()
        CType(Me.chkShowInLegend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX1PivotFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeferUpdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelTablesSecurity.SuspendLayout()
        CType(Me.chkPullTopLevelEntity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.chkBorderDashboard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBorderChart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFooter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowheader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlActivityOptions.SuspendLayout()
        CType(Me.chkACTOLEReader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityOnlyTimeless.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityCleared.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.UsrPanelFilterOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelFilterOptions.SuspendLayout()
        CType(Me.UsrPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUsers.SuspendLayout()
        CType(Me.UsrPanelDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelDateRange.SuspendLayout()
        Me.pnlDesigner.SuspendLayout()
        CType(Me.pnlDashboardDesigner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDashboardDesigner.SuspendLayout()
        CType(Me.pnlDesingerChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDesingerChart.SuspendLayout()
        Me.pnlValueSummaryFunction.SuspendLayout()
        CType(Me.pnlDesingerPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDesingerPivot.SuspendLayout()
        CType(Me.splitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerControl1.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pnlDesingerGuage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDesingerGuage.SuspendLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pnlDesingerList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDesingerList.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(803, 7)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(681, 7)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtbnOpenDesigner
        '
        Me.uiBtbnOpenDesigner.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtbnOpenDesigner.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.uiBtbnOpenDesigner.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtbnOpenDesigner.ImageKey = "imgChart.png"
        Me.uiBtbnOpenDesigner.ImageList = Me.ImageList1
        Me.uiBtbnOpenDesigner.Location = New System.Drawing.Point(17, 8)
        Me.uiBtbnOpenDesigner.Name = "uiBtbnOpenDesigner"
        Me.uiBtbnOpenDesigner.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtbnOpenDesigner.Size = New System.Drawing.Size(116, 30)
        Me.uiBtbnOpenDesigner.TabIndex = 13
        Me.uiBtbnOpenDesigner.Text = "   Chart Wizard"
        Me.uiBtbnOpenDesigner.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Help.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Navigation_Up.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Down.bmp")
        Me.ImageList1.Images.SetKeyName(3, "imgChart.png")
        Me.ImageList1.Images.SetKeyName(4, "imgListView.png")
        Me.ImageList1.Images.SetKeyName(5, "imgPivotTable.png")
        Me.ImageList1.Images.SetKeyName(6, "imgGauge.png")
        Me.ImageList1.Images.SetKeyName(7, "img3by2.png")
        Me.ImageList1.Images.SetKeyName(8, "Refresh.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(10, "OpenFolder.bmp")
        Me.ImageList1.Images.SetKeyName(11, "imgPivotTableColumns.png")
        Me.ImageList1.Images.SetKeyName(12, "imgPivotTableRows.png")
        Me.ImageList1.Images.SetKeyName(13, "imgPivotTableValues.png")
        Me.ImageList1.Images.SetKeyName(14, "Users.bmp")
        Me.ImageList1.Images.SetKeyName(15, "ACT_Users.png")
        Me.ImageList1.Images.SetKeyName(16, "FilterCalendar.ico")
        Me.ImageList1.Images.SetKeyName(17, "sql_join_right_exclude.png")
        '
        'GridEX_AvailUsers
        '
        Me.GridEX_AvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.UiCommandManager1.SetContextMenu(Me.GridEX_AvailUsers, Me.UiContextMenu1)
        GridEXLayout2.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEXLayout2
        Me.GridEX_AvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Light
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(2, 22)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_AvailUsers.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX_AvailUsers.SelectedInactiveFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(176, 164)
        Me.GridEX_AvailUsers.TabIndex = 0
        '
        'cboDateUseTypes
        '
        Me.cboDateUseTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cboDateUseTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateUseTypes.FormattingEnabled = True
        Me.cboDateUseTypes.Items.AddRange(New Object() {"Display active and non-active", "Display only active users"})
        Me.cboDateUseTypes.Location = New System.Drawing.Point(219, 208)
        Me.cboDateUseTypes.Name = "cboDateUseTypes"
        Me.cboDateUseTypes.Size = New System.Drawing.Size(180, 21)
        Me.cboDateUseTypes.TabIndex = 1
        '
        'cboDateFields
        '
        Me.cboDateFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateFields.FormattingEnabled = True
        Me.cboDateFields.Location = New System.Drawing.Point(15, 209)
        Me.cboDateFields.Name = "cboDateFields"
        Me.cboDateFields.Size = New System.Drawing.Size(180, 21)
        Me.cboDateFields.TabIndex = 2
        '
        'GridEX_DateRange
        '
        Me.GridEX_DateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_DateRange.ColumnAutoResize = True
        Me.GridEX_DateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEXLayout3.LayoutString = resources.GetString("GridEX_DateRange_DesignTimeLayout.LayoutString")
        Me.GridEX_DateRange.DesignTimeLayout = GridEXLayout3
        Me.GridEX_DateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_DateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_DateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_DateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Light
        Me.GridEX_DateRange.GroupByBoxVisible = False
        Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithPartialWord
        Me.GridEX_DateRange.Location = New System.Drawing.Point(2, 22)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.RowFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_DateRange.SelectedInactiveFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX_DateRange.Size = New System.Drawing.Size(176, 164)
        Me.GridEX_DateRange.TabIndex = 0
        Me.GridEX_DateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'cboAppearanceName
        '
        Me.cboAppearanceName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppearanceName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboAppearanceName.Location = New System.Drawing.Point(300, 103)
        Me.cboAppearanceName.Name = "cboAppearanceName"
        Me.cboAppearanceName.Size = New System.Drawing.Size(84, 21)
        Me.cboAppearanceName.TabIndex = 85
        '
        'txtTitleText
        '
        Me.txtTitleText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitleText.Location = New System.Drawing.Point(153, 16)
        Me.txtTitleText.Name = "txtTitleText"
        Me.txtTitleText.Size = New System.Drawing.Size(231, 21)
        Me.txtTitleText.TabIndex = 1
        '
        'cboPaletteName
        '
        Me.cboPaletteName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaletteName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboPaletteName.Location = New System.Drawing.Point(152, 103)
        Me.cboPaletteName.Name = "cboPaletteName"
        Me.cboPaletteName.Size = New System.Drawing.Size(144, 21)
        Me.cboPaletteName.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(100, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "Palette:"
        '
        'cboValueField
        '
        Me.cboValueField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValueField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboValueField.FormattingEnabled = True
        Me.cboValueField.Location = New System.Drawing.Point(203, 4)
        Me.cboValueField.Name = "cboValueField"
        Me.cboValueField.Size = New System.Drawing.Size(158, 21)
        Me.cboValueField.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(84, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 81
        Me.Label12.Text = "Value:"
        '
        'cboValue
        '
        Me.cboValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboValue.FormattingEnabled = True
        Me.cboValue.Items.AddRange(New Object() {"Count", "Sum", "Average", "Min", "Max"})
        Me.cboValue.Location = New System.Drawing.Point(129, 4)
        Me.cboValue.Name = "cboValue"
        Me.cboValue.Size = New System.Drawing.Size(71, 21)
        Me.cboValue.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(112, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Type:"
        '
        'cboChartType
        '
        Me.cboChartType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChartType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboChartType.FormattingEnabled = True
        Me.cboChartType.Location = New System.Drawing.Point(152, 77)
        Me.cboChartType.Name = "cboChartType"
        Me.cboChartType.Size = New System.Drawing.Size(231, 21)
        Me.cboChartType.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(111, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Field:"
        '
        'pnlScaleMode
        '
        Me.pnlScaleMode.BackColor = System.Drawing.Color.Transparent
        Me.pnlScaleMode.Controls.Add(Me.Label10)
        Me.pnlScaleMode.Controls.Add(Me.cboXAxisMeasureUnit)
        Me.pnlScaleMode.Controls.Add(Me.cboXAxisGridUnit)
        Me.pnlScaleMode.Controls.Add(Me.cboXAxisScaleMode)
        Me.pnlScaleMode.Controls.Add(Me.Label9)
        Me.pnlScaleMode.Controls.Add(Me.Label8)
        Me.pnlScaleMode.Location = New System.Drawing.Point(23, 198)
        Me.pnlScaleMode.Name = "pnlScaleMode"
        Me.pnlScaleMode.Size = New System.Drawing.Size(372, 56)
        Me.pnlScaleMode.TabIndex = 82
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 13)
        Me.Label10.TabIndex = 73
        Me.Label10.Text = "Alignment:"
        Me.Label10.Visible = False
        '
        'cboXAxisMeasureUnit
        '
        Me.cboXAxisMeasureUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboXAxisMeasureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXAxisMeasureUnit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboXAxisMeasureUnit.FormattingEnabled = True
        Me.cboXAxisMeasureUnit.Location = New System.Drawing.Point(129, 33)
        Me.cboXAxisMeasureUnit.Name = "cboXAxisMeasureUnit"
        Me.cboXAxisMeasureUnit.Size = New System.Drawing.Size(231, 21)
        Me.cboXAxisMeasureUnit.TabIndex = 0
        '
        'cboXAxisGridUnit
        '
        Me.cboXAxisGridUnit.BackColor = System.Drawing.SystemColors.Control
        Me.cboXAxisGridUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXAxisGridUnit.FormattingEnabled = True
        Me.cboXAxisGridUnit.Location = New System.Drawing.Point(4, 30)
        Me.cboXAxisGridUnit.Name = "cboXAxisGridUnit"
        Me.cboXAxisGridUnit.Size = New System.Drawing.Size(73, 21)
        Me.cboXAxisGridUnit.TabIndex = 0
        Me.cboXAxisGridUnit.Visible = False
        '
        'cboXAxisScaleMode
        '
        Me.cboXAxisScaleMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXAxisScaleMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboXAxisScaleMode.Location = New System.Drawing.Point(129, 8)
        Me.cboXAxisScaleMode.Name = "cboXAxisScaleMode"
        Me.cboXAxisScaleMode.Size = New System.Drawing.Size(231, 21)
        Me.cboXAxisScaleMode.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(83, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "Width:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(84, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "Scale:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(69, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 83
        Me.Label11.Text = "Chart Title:"
        '
        'cboArgument
        '
        Me.cboArgument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArgument.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboArgument.FormattingEnabled = True
        Me.cboArgument.Location = New System.Drawing.Point(152, 139)
        Me.cboArgument.Name = "cboArgument"
        Me.cboArgument.Size = New System.Drawing.Size(231, 21)
        Me.cboArgument.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(82, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 84
        Me.Label13.Text = "Legend:"
        '
        'chkShowInLegend
        '
        Me.chkShowInLegend.EditValue = True
        Me.chkShowInLegend.Location = New System.Drawing.Point(129, 44)
        Me.chkShowInLegend.Name = "chkShowInLegend"
        Me.chkShowInLegend.Size = New System.Drawing.Size(19, 19)
        Me.chkShowInLegend.TabIndex = 2
        '
        'chkShowTitle
        '
        Me.chkShowTitle.EditValue = True
        Me.chkShowTitle.Location = New System.Drawing.Point(129, 19)
        Me.chkShowTitle.Name = "chkShowTitle"
        Me.chkShowTitle.Size = New System.Drawing.Size(19, 19)
        Me.chkShowTitle.TabIndex = 0
        '
        'pnlChartControl
        '
        Me.pnlChartControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlChartControl.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlChartControl.Location = New System.Drawing.Point(414, 15)
        Me.pnlChartControl.Name = "pnlChartControl"
        Me.pnlChartControl.Size = New System.Drawing.Size(465, 39)
        Me.pnlChartControl.TabIndex = 8
        '
        'txtLegendText
        '
        Me.txtLegendText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLegendText.Location = New System.Drawing.Point(153, 41)
        Me.txtLegendText.Name = "txtLegendText"
        Me.txtLegendText.Size = New System.Drawing.Size(231, 21)
        Me.txtLegendText.TabIndex = 3
        '
        'cboPivotSkin
        '
        Me.cboPivotSkin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboPivotSkin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPivotSkin.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboPivotSkin.Location = New System.Drawing.Point(0, 0)
        Me.cboPivotSkin.Name = "cboPivotSkin"
        Me.cboPivotSkin.Size = New System.Drawing.Size(203, 21)
        Me.cboPivotSkin.TabIndex = 75
        '
        'GridEX1PivotFields
        '
        Me.GridEX1PivotFields.BackColor = System.Drawing.Color.White
        Me.GridEX1PivotFields.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEX1PivotFields.ColumnAutoResize = True
        Me.GridEX1PivotFields.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.UiCommandManager1.SetContextMenu(Me.GridEX1PivotFields, Me.UiContextMenu1)
        GridEXLayout1.LayoutString = resources.GetString("GridEX1PivotFields_DesignTimeLayout.LayoutString")
        Me.GridEX1PivotFields.DesignTimeLayout = GridEXLayout1
        Me.GridEX1PivotFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1PivotFields.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX1PivotFields.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX1PivotFields.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX1PivotFields.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Light
        Me.GridEX1PivotFields.GroupByBoxVisible = False
        Me.GridEX1PivotFields.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1PivotFields.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX1PivotFields.Location = New System.Drawing.Point(0, 22)
        Me.GridEX1PivotFields.Name = "GridEX1PivotFields"
        Me.GridEX1PivotFields.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX1PivotFields.RowFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX1PivotFields.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX1PivotFields.Size = New System.Drawing.Size(203, 25)
        Me.GridEX1PivotFields.TabIndex = 10
        '
        'pnlPivotControl
        '
        Me.pnlPivotControl.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlPivotControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPivotControl.Location = New System.Drawing.Point(4, 0)
        Me.pnlPivotControl.Name = "pnlPivotControl"
        Me.pnlPivotControl.Size = New System.Drawing.Size(388, 72)
        Me.pnlPivotControl.TabIndex = 9
        '
        'lstFieldsVisible
        '
        Me.lstFieldsVisible.FormattingEnabled = True
        Me.lstFieldsVisible.Location = New System.Drawing.Point(206, 84)
        Me.lstFieldsVisible.Name = "lstFieldsVisible"
        Me.lstFieldsVisible.Size = New System.Drawing.Size(120, 121)
        Me.lstFieldsVisible.TabIndex = 92
        '
        'lstFieldsAvailable
        '
        Me.lstFieldsAvailable.FormattingEnabled = True
        Me.lstFieldsAvailable.Location = New System.Drawing.Point(48, 84)
        Me.lstFieldsAvailable.Name = "lstFieldsAvailable"
        Me.lstFieldsAvailable.Size = New System.Drawing.Size(120, 121)
        Me.lstFieldsAvailable.TabIndex = 91
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.Location = New System.Drawing.Point(196, 38)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(84, 21)
        Me.ComboBox1.TabIndex = 90
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Location = New System.Drawing.Point(48, 38)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(144, 21)
        Me.ComboBox2.TabIndex = 86
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(-4, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 88
        Me.Label20.Text = "Palette:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 89
        Me.Label21.Text = "Type:"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(48, 12)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(231, 21)
        Me.ComboBox3.TabIndex = 87
        '
        'pnlGridExControl
        '
        Me.pnlGridExControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGridExControl.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlGridExControl.Location = New System.Drawing.Point(384, 14)
        Me.pnlGridExControl.Name = "pnlGridExControl"
        Me.pnlGridExControl.Size = New System.Drawing.Size(488, 44)
        Me.pnlGridExControl.TabIndex = 10
        '
        'uiBtbnDashboardOptions
        '
        Me.uiBtbnDashboardOptions.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtbnDashboardOptions.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.uiBtbnDashboardOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtbnDashboardOptions.ImageKey = "img3by2.png"
        Me.uiBtbnDashboardOptions.ImageList = Me.ImageList1
        Me.uiBtbnDashboardOptions.Location = New System.Drawing.Point(489, 8)
        Me.uiBtbnDashboardOptions.Name = "uiBtbnDashboardOptions"
        Me.uiBtbnDashboardOptions.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtbnDashboardOptions.Size = New System.Drawing.Size(116, 30)
        Me.uiBtbnDashboardOptions.TabIndex = 70
        Me.uiBtbnDashboardOptions.Text = "    Layout Options"
        Me.uiBtbnDashboardOptions.UseVisualStyleBackColor = False
        '
        'uiBtnLayoutSaveAs
        '
        Me.uiBtnLayoutSaveAs.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnLayoutSaveAs.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.uiBtnLayoutSaveAs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnLayoutSaveAs.ImageKey = "Save.bmp"
        Me.uiBtnLayoutSaveAs.ImageList = Me.ImageList1
        Me.uiBtnLayoutSaveAs.Location = New System.Drawing.Point(376, 8)
        Me.uiBtnLayoutSaveAs.Name = "uiBtnLayoutSaveAs"
        Me.uiBtnLayoutSaveAs.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnLayoutSaveAs.Size = New System.Drawing.Size(106, 30)
        Me.uiBtnLayoutSaveAs.TabIndex = 12
        Me.uiBtnLayoutSaveAs.Text = "     Save As..."
        Me.uiBtnLayoutSaveAs.UseVisualStyleBackColor = False
        '
        'uiBtnLayoutLoad
        '
        Me.uiBtnLayoutLoad.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnLayoutLoad.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.uiBtnLayoutLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnLayoutLoad.ImageKey = "OpenFolder.bmp"
        Me.uiBtnLayoutLoad.ImageList = Me.ImageList1
        Me.uiBtnLayoutLoad.Location = New System.Drawing.Point(263, 8)
        Me.uiBtnLayoutLoad.Name = "uiBtnLayoutLoad"
        Me.uiBtnLayoutLoad.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnLayoutLoad.Size = New System.Drawing.Size(107, 30)
        Me.uiBtnLayoutLoad.TabIndex = 11
        Me.uiBtnLayoutLoad.Text = "    Open..."
        Me.uiBtnLayoutLoad.UseVisualStyleBackColor = False
        '
        'chkDeferUpdate
        '
        Me.chkDeferUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDeferUpdate.Location = New System.Drawing.Point(180, 365)
        Me.chkDeferUpdate.Name = "chkDeferUpdate"
        Me.chkDeferUpdate.Properties.Appearance.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.chkDeferUpdate.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeferUpdate.Properties.Appearance.Options.UseBackColor = True
        Me.chkDeferUpdate.Properties.Appearance.Options.UseFont = True
        Me.chkDeferUpdate.Properties.Caption = "Defer Layout Update"
        Me.chkDeferUpdate.Size = New System.Drawing.Size(162, 19)
        Me.chkDeferUpdate.TabIndex = 10
        '
        'uiBtnUpdateDashboard
        '
        Me.uiBtnUpdateDashboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnUpdateDashboard.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnUpdateDashboard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnUpdateDashboard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnUpdateDashboard.ImageKey = "(none)"
        Me.uiBtnUpdateDashboard.ImageList = Me.ImageList1
        Me.uiBtnUpdateDashboard.Location = New System.Drawing.Point(350, 362)
        Me.uiBtnUpdateDashboard.Name = "uiBtnUpdateDashboard"
        Me.uiBtnUpdateDashboard.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnUpdateDashboard.Size = New System.Drawing.Size(57, 25)
        Me.uiBtnUpdateDashboard.TabIndex = 6
        Me.uiBtnUpdateDashboard.Text = "Update"
        Me.uiBtnUpdateDashboard.UseVisualStyleBackColor = False
        Me.uiBtnUpdateDashboard.Visible = False
        '
        'lblRefreshing
        '
        Me.lblRefreshing.BackColor = System.Drawing.Color.Transparent
        Me.lblRefreshing.Image = Global.Gallanex.Common.Dashboards.My.Resources.Resources.ajax_loader_large
        Me.lblRefreshing.Location = New System.Drawing.Point(439, 36)
        Me.lblRefreshing.Name = "lblRefreshing"
        Me.lblRefreshing.Size = New System.Drawing.Size(82, 68)
        Me.lblRefreshing.TabIndex = 72
        Me.lblRefreshing.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblRefreshing.Visible = False
        '
        'UsrPanelTablesSecurity
        '
        Me.UsrPanelTablesSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelTablesSecurity.BackColor = System.Drawing.Color.White
        Me.UsrPanelTablesSecurity.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelTablesSecurity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelTablesSecurity.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelTablesSecurity.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelTablesSecurity.Controls.Add(Me.radOpportunity)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.radGroup)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.radCompany)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.chkPullTopLevelEntity)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.radContact)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Panel10)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.chkBorderDashboard)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.chkBorderChart)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.chkShowFooter)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.chkShowheader)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Panel9)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Panel8)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Panel7)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Panel5)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Label5)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Label1)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Label4)
        Me.UsrPanelTablesSecurity.Controls.Add(Me.Label6)
        Me.UsrPanelTablesSecurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelTablesSecurity.Location = New System.Drawing.Point(8, 36)
        Me.UsrPanelTablesSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelTablesSecurity.Name = "UsrPanelTablesSecurity"
        Me.UsrPanelTablesSecurity.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelTablesSecurity.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelTablesSecurity.PanelHotTrack = False
        Me.UsrPanelTablesSecurity.PanelShowHelp = False
        Me.UsrPanelTablesSecurity.PanelShowVideo = False
        Me.UsrPanelTablesSecurity.PanelTitle = "THIS PANEL IS HIDDEN but used to roll back preferences"
        Me.UsrPanelTablesSecurity.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelTablesSecurity.Size = New System.Drawing.Size(232, 39)
        Me.UsrPanelTablesSecurity.TabIndex = 0
        Me.UsrPanelTablesSecurity.Visible = False
        '
        'radOpportunity
        '
        Me.radOpportunity.AutoSize = True
        Me.radOpportunity.Enabled = False
        Me.radOpportunity.Location = New System.Drawing.Point(40, 140)
        Me.radOpportunity.Name = "radOpportunity"
        Me.radOpportunity.Size = New System.Drawing.Size(121, 19)
        Me.radOpportunity.TabIndex = 98
        Me.radOpportunity.TabStop = True
        Me.radOpportunity.Text = "Opportunity Table"
        Me.radOpportunity.UseVisualStyleBackColor = True
        '
        'radGroup
        '
        Me.radGroup.AutoSize = True
        Me.radGroup.Enabled = False
        Me.radGroup.Location = New System.Drawing.Point(40, 126)
        Me.radGroup.Name = "radGroup"
        Me.radGroup.Size = New System.Drawing.Size(93, 19)
        Me.radGroup.TabIndex = 97
        Me.radGroup.TabStop = True
        Me.radGroup.Text = "Group Table"
        Me.radGroup.UseVisualStyleBackColor = True
        '
        'radCompany
        '
        Me.radCompany.AutoSize = True
        Me.radCompany.Enabled = False
        Me.radCompany.Location = New System.Drawing.Point(40, 110)
        Me.radCompany.Name = "radCompany"
        Me.radCompany.Size = New System.Drawing.Size(111, 19)
        Me.radCompany.TabIndex = 96
        Me.radCompany.TabStop = True
        Me.radCompany.Text = "Company Table"
        Me.radCompany.UseVisualStyleBackColor = True
        '
        'chkPullTopLevelEntity
        '
        Me.chkPullTopLevelEntity.Enabled = False
        Me.chkPullTopLevelEntity.Location = New System.Drawing.Point(17, 75)
        Me.chkPullTopLevelEntity.Name = "chkPullTopLevelEntity"
        Me.chkPullTopLevelEntity.Properties.Caption = "Pull additional fields from:"
        Me.chkPullTopLevelEntity.Size = New System.Drawing.Size(167, 19)
        Me.chkPullTopLevelEntity.TabIndex = 95
        '
        'radContact
        '
        Me.radContact.AutoSize = True
        Me.radContact.Enabled = False
        Me.radContact.Location = New System.Drawing.Point(40, 93)
        Me.radContact.Name = "radContact"
        Me.radContact.Size = New System.Drawing.Size(100, 19)
        Me.radContact.TabIndex = 94
        Me.radContact.TabStop = True
        Me.radContact.Text = "Contact Table"
        Me.radContact.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.cboFilterBarPlacement)
        Me.Panel10.Location = New System.Drawing.Point(329, 40)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(151, 25)
        Me.Panel10.TabIndex = 91
        '
        'cboFilterBarPlacement
        '
        Me.cboFilterBarPlacement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboFilterBarPlacement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterBarPlacement.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboFilterBarPlacement.FormattingEnabled = True
        Me.cboFilterBarPlacement.Items.AddRange(New Object() {"Filter bar on top", "Filter bar on bottom", "Hide filter bar"})
        Me.cboFilterBarPlacement.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterBarPlacement.Margin = New System.Windows.Forms.Padding(4)
        Me.cboFilterBarPlacement.Name = "cboFilterBarPlacement"
        Me.cboFilterBarPlacement.Size = New System.Drawing.Size(149, 23)
        Me.cboFilterBarPlacement.TabIndex = 0
        '
        'chkBorderDashboard
        '
        Me.chkBorderDashboard.Location = New System.Drawing.Point(330, 99)
        Me.chkBorderDashboard.Name = "chkBorderDashboard"
        Me.chkBorderDashboard.Properties.Caption = "Dashboard Border"
        Me.chkBorderDashboard.Size = New System.Drawing.Size(127, 19)
        Me.chkBorderDashboard.TabIndex = 89
        '
        'chkBorderChart
        '
        Me.chkBorderChart.Location = New System.Drawing.Point(330, 116)
        Me.chkBorderChart.Name = "chkBorderChart"
        Me.chkBorderChart.Properties.Caption = "Chart Border"
        Me.chkBorderChart.Size = New System.Drawing.Size(95, 19)
        Me.chkBorderChart.TabIndex = 90
        '
        'chkShowFooter
        '
        Me.chkShowFooter.Location = New System.Drawing.Point(330, 82)
        Me.chkShowFooter.Name = "chkShowFooter"
        Me.chkShowFooter.Properties.Caption = "Show Dashboard Footer"
        Me.chkShowFooter.Size = New System.Drawing.Size(159, 19)
        Me.chkShowFooter.TabIndex = 74
        '
        'chkShowheader
        '
        Me.chkShowheader.Location = New System.Drawing.Point(330, 65)
        Me.chkShowheader.Name = "chkShowheader"
        Me.chkShowheader.Properties.Caption = "Show Dashboard Header"
        Me.chkShowheader.Size = New System.Drawing.Size(165, 19)
        Me.chkShowheader.TabIndex = 73
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.cboCustomTables)
        Me.Panel9.Location = New System.Drawing.Point(17, 51)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(123, 26)
        Me.Panel9.TabIndex = 72
        '
        'cboCustomTables
        '
        Me.cboCustomTables.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cboCustomTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboCustomTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomTables.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboCustomTables.FormattingEnabled = True
        Me.cboCustomTables.Location = New System.Drawing.Point(0, 0)
        Me.cboCustomTables.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCustomTables.Name = "cboCustomTables"
        Me.cboCustomTables.Size = New System.Drawing.Size(121, 23)
        Me.cboCustomTables.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.cboSecurityView)
        Me.Panel8.Location = New System.Drawing.Point(160, 92)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(147, 25)
        Me.Panel8.TabIndex = 71
        '
        'cboSecurityView
        '
        Me.cboSecurityView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityView.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityView.FormattingEnabled = True
        Me.cboSecurityView.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityView.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityView.Name = "cboSecurityView"
        Me.cboSecurityView.Size = New System.Drawing.Size(145, 23)
        Me.cboSecurityView.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.cboSecurityDesign)
        Me.Panel7.Location = New System.Drawing.Point(160, 131)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(147, 25)
        Me.Panel7.TabIndex = 71
        '
        'cboSecurityDesign
        '
        Me.cboSecurityDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityDesign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityDesign.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityDesign.FormattingEnabled = True
        Me.cboSecurityDesign.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityDesign.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityDesign.Name = "cboSecurityDesign"
        Me.cboSecurityDesign.Size = New System.Drawing.Size(145, 23)
        Me.cboSecurityDesign.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.cboSecurityEdit)
        Me.Panel5.Location = New System.Drawing.Point(159, 53)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(147, 25)
        Me.Panel5.TabIndex = 70
        '
        'cboSecurityEdit
        '
        Me.cboSecurityEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityEdit.FormattingEnabled = True
        Me.cboSecurityEdit.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityEdit.Name = "cboSecurityEdit"
        Me.cboSecurityEdit.Size = New System.Drawing.Size(145, 23)
        Me.cboSecurityEdit.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(160, 115)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Security role to design:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 75)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Security role to view:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(159, 37)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Security role to change filters:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 34)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Select a table to use:"
        '
        'uiBtnClearCirteria
        '
        Me.uiBtnClearCirteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClearCirteria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnClearCirteria.ImageKey = "Refresh.bmp"
        Me.uiBtnClearCirteria.ImageList = Me.ImageList1
        Me.uiBtnClearCirteria.Location = New System.Drawing.Point(359, 176)
        Me.uiBtnClearCirteria.Name = "uiBtnClearCirteria"
        Me.uiBtnClearCirteria.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnClearCirteria.Size = New System.Drawing.Size(130, 30)
        Me.uiBtnClearCirteria.TabIndex = 75
        Me.uiBtnClearCirteria.Text = "    Refresh Criteria"
        Me.uiBtnClearCirteria.UseVisualStyleBackColor = True
        '
        'pnlActivityOptions
        '
        Me.pnlActivityOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlActivityOptions.BackColor = System.Drawing.SystemColors.Info
        Me.pnlActivityOptions.Controls.Add(Me.chkACTOLEReader)
        Me.pnlActivityOptions.Controls.Add(Me.chkActivityOther)
        Me.pnlActivityOptions.Controls.Add(Me.chkActivityOnlyTimeless)
        Me.pnlActivityOptions.Controls.Add(Me.chkActivityPrivate)
        Me.pnlActivityOptions.Controls.Add(Me.chkActivityCleared)
        Me.pnlActivityOptions.Location = New System.Drawing.Point(5, 166)
        Me.pnlActivityOptions.Name = "pnlActivityOptions"
        Me.pnlActivityOptions.Size = New System.Drawing.Size(309, 41)
        Me.pnlActivityOptions.TabIndex = 73
        Me.pnlActivityOptions.Visible = False
        '
        'chkACTOLEReader
        '
        Me.chkACTOLEReader.Location = New System.Drawing.Point(115, 21)
        Me.chkACTOLEReader.Name = "chkACTOLEReader"
        Me.chkACTOLEReader.Properties.Caption = "Use ACT OLEDB reader"
        Me.chkACTOLEReader.Size = New System.Drawing.Size(180, 19)
        Me.chkACTOLEReader.TabIndex = 76
        '
        'chkActivityOther
        '
        Me.chkActivityOther.Enabled = False
        Me.chkActivityOther.Location = New System.Drawing.Point(21, 36)
        Me.chkActivityOther.Name = "chkActivityOther"
        Me.chkActivityOther.Properties.Caption = "Show Tasks from Other"
        Me.chkActivityOther.Size = New System.Drawing.Size(138, 19)
        Me.chkActivityOther.TabIndex = 75
        Me.chkActivityOther.Visible = False
        '
        'chkActivityOnlyTimeless
        '
        Me.chkActivityOnlyTimeless.Location = New System.Drawing.Point(115, 3)
        Me.chkActivityOnlyTimeless.Name = "chkActivityOnlyTimeless"
        Me.chkActivityOnlyTimeless.Properties.Caption = "Only Show Timeless"
        Me.chkActivityOnlyTimeless.Size = New System.Drawing.Size(120, 19)
        Me.chkActivityOnlyTimeless.TabIndex = 74
        '
        'chkActivityPrivate
        '
        Me.chkActivityPrivate.EditValue = True
        Me.chkActivityPrivate.Location = New System.Drawing.Point(3, 20)
        Me.chkActivityPrivate.Name = "chkActivityPrivate"
        Me.chkActivityPrivate.Properties.Caption = "Show Private"
        Me.chkActivityPrivate.Size = New System.Drawing.Size(89, 19)
        Me.chkActivityPrivate.TabIndex = 73
        '
        'chkActivityCleared
        '
        Me.chkActivityCleared.Location = New System.Drawing.Point(3, 3)
        Me.chkActivityCleared.Name = "chkActivityCleared"
        Me.chkActivityCleared.Properties.Caption = "Show Cleared"
        Me.chkActivityCleared.Size = New System.Drawing.Size(92, 19)
        Me.chkActivityCleared.TabIndex = 72
        '
        'uiBtbnOpenQuery
        '
        Me.uiBtbnOpenQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtbnOpenQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtbnOpenQuery.Location = New System.Drawing.Point(263, 8)
        Me.uiBtbnOpenQuery.Name = "uiBtbnOpenQuery"
        Me.uiBtbnOpenQuery.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtbnOpenQuery.Size = New System.Drawing.Size(220, 30)
        Me.uiBtbnOpenQuery.TabIndex = 0
        Me.uiBtbnOpenQuery.Text = "Query Builder"
        Me.uiBtbnOpenQuery.UseVisualStyleBackColor = True
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditor1.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyConditionText>Click here to add filters</EmptyConditionText></LocalizableData>"
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseControlBoxColor
        Me.FilterEditor1.Location = New System.Drawing.Point(2, 22)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(0, 0)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Custom
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(490, 190)
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'GridEX
        '
        Me.GridEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX.Location = New System.Drawing.Point(277, 36)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridEX.SettingsKey = "GridExReports"
        Me.GridEX.Size = New System.Drawing.Size(88, 37)
        Me.GridEX.TabIndex = 1
        Me.GridEX.Visible = False
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Visible = False
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.White
        Me.pnlBottom.Controls.Add(Me.uiBtnCreateSeries)
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Controls.Add(Me.uiBtbnDashboardOptions)
        Me.pnlBottom.Controls.Add(Me.uiBtbnOpenDesigner)
        Me.pnlBottom.Controls.Add(Me.uiBtnLayoutSaveAs)
        Me.pnlBottom.Controls.Add(Me.uiBtnLayoutLoad)
        Me.pnlBottom.Controls.Add(Me.uiBtbnOpenQuery)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 647)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(930, 45)
        Me.pnlBottom.TabIndex = 185
        '
        'uiBtnCreateSeries
        '
        Me.uiBtnCreateSeries.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCreateSeries.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.uiBtnCreateSeries.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnCreateSeries.ImageKey = "ACT_Users.png"
        Me.uiBtnCreateSeries.ImageList = Me.ImageList1
        Me.uiBtnCreateSeries.Location = New System.Drawing.Point(139, 8)
        Me.uiBtnCreateSeries.Name = "uiBtnCreateSeries"
        Me.uiBtnCreateSeries.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnCreateSeries.Size = New System.Drawing.Size(118, 30)
        Me.uiBtnCreateSeries.TabIndex = 71
        Me.uiBtnCreateSeries.Text = "    Create Series..."
        Me.uiBtnCreateSeries.UseVisualStyleBackColor = False
        '
        'btnProperty
        '
        Me.btnProperty.BackColor = System.Drawing.SystemColors.Control
        Me.btnProperty.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnProperty.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnProperty.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProperty.ImageKey = "(none)"
        Me.btnProperty.ImageList = Me.ImageList1
        Me.btnProperty.Location = New System.Drawing.Point(0, 47)
        Me.btnProperty.Name = "btnProperty"
        Me.btnProperty.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnProperty.Size = New System.Drawing.Size(203, 25)
        Me.btnProperty.TabIndex = 78
        Me.btnProperty.Text = "Field Properties"
        Me.btnProperty.UseVisualStyleBackColor = False
        '
        'lblNote
        '
        Me.lblNote.BackColor = System.Drawing.SystemColors.Info
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblNote.Location = New System.Drawing.Point(5, 135)
        Me.lblNote.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(292, 28)
        Me.lblNote.TabIndex = 68
        Me.lblNote.Text = "Future is 1 year ahead and past is 1 year behind. To widen this range please use " & _
            "the 'Custom' date range."
        Me.lblNote.Visible = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.UsrPanelFilterOptions)
        Me.pnlTop.Controls.Add(Me.cboDateUseTypes)
        Me.pnlTop.Controls.Add(Me.cboDateFields)
        Me.pnlTop.Controls.Add(Me.UsrPanelUsers)
        Me.pnlTop.Controls.Add(Me.UsrPanelDateRange)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(930, 241)
        Me.pnlTop.TabIndex = 0
        '
        'UsrPanelFilterOptions
        '
        Me.UsrPanelFilterOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelFilterOptions.Controls.Add(Me.lblNote)
        Me.UsrPanelFilterOptions.Controls.Add(Me.UsrPanelTablesSecurity)
        Me.UsrPanelFilterOptions.Controls.Add(Me.uiBtnClearCirteria)
        Me.UsrPanelFilterOptions.Controls.Add(Me.lblRefreshing)
        Me.UsrPanelFilterOptions.Controls.Add(Me.pnlActivityOptions)
        Me.UsrPanelFilterOptions.Controls.Add(Me.GridEX)
        Me.UsrPanelFilterOptions.Controls.Add(Me.FilterEditor1)
        Me.UsrPanelFilterOptions.Location = New System.Drawing.Point(421, 15)
        Me.UsrPanelFilterOptions.Name = "UsrPanelFilterOptions"
        Me.UsrPanelFilterOptions.Size = New System.Drawing.Size(494, 214)
        Me.UsrPanelFilterOptions.TabIndex = 171
        Me.UsrPanelFilterOptions.Text = "Filter Criteria"
        '
        'UsrPanelUsers
        '
        Me.UsrPanelUsers.Controls.Add(Me.GridEX_AvailUsers)
        Me.UsrPanelUsers.Location = New System.Drawing.Point(219, 15)
        Me.UsrPanelUsers.Name = "UsrPanelUsers"
        Me.UsrPanelUsers.Size = New System.Drawing.Size(180, 188)
        Me.UsrPanelUsers.TabIndex = 186
        Me.UsrPanelUsers.Text = "Users"
        '
        'UsrPanelDateRange
        '
        Me.UsrPanelDateRange.Controls.Add(Me.GridEX_DateRange)
        Me.UsrPanelDateRange.Location = New System.Drawing.Point(15, 15)
        Me.UsrPanelDateRange.Name = "UsrPanelDateRange"
        Me.UsrPanelDateRange.Size = New System.Drawing.Size(180, 188)
        Me.UsrPanelDateRange.TabIndex = 186
        Me.UsrPanelDateRange.Text = "Date Range"
        '
        'pnlDesigner
        '
        Me.pnlDesigner.BackColor = System.Drawing.Color.White
        Me.pnlDesigner.Controls.Add(Me.chkDeferUpdate)
        Me.pnlDesigner.Controls.Add(Me.uiBtnUpdateDashboard)
        Me.pnlDesigner.Controls.Add(Me.pnlDashboardDesigner)
        Me.pnlDesigner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDesigner.Location = New System.Drawing.Point(0, 241)
        Me.pnlDesigner.Name = "pnlDesigner"
        Me.pnlDesigner.Size = New System.Drawing.Size(930, 406)
        Me.pnlDesigner.TabIndex = 1
        '
        'pnlDashboardDesigner
        '
        Me.pnlDashboardDesigner.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDashboardDesigner.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDashboardDesigner.Appearance.Options.UseBackColor = True
        Me.pnlDashboardDesigner.Controls.Add(Me.pnlDesingerChart)
        Me.pnlDashboardDesigner.Controls.Add(Me.pnlDesingerPivot)
        Me.pnlDashboardDesigner.Controls.Add(Me.pnlDesingerGuage)
        Me.pnlDashboardDesigner.Controls.Add(Me.pnlDesingerList)
        Me.pnlDashboardDesigner.Location = New System.Drawing.Point(15, 13)
        Me.pnlDashboardDesigner.Name = "pnlDashboardDesigner"
        Me.pnlDashboardDesigner.Size = New System.Drawing.Size(900, 379)
        Me.pnlDashboardDesigner.TabIndex = 186
        Me.pnlDashboardDesigner.Text = "Dashboard Designer"
        '
        'pnlDesingerChart
        '
        Me.pnlDesingerChart.Controls.Add(Me.cboAppearanceName)
        Me.pnlDesingerChart.Controls.Add(Me.txtTitleText)
        Me.pnlDesingerChart.Controls.Add(Me.txtLegendText)
        Me.pnlDesingerChart.Controls.Add(Me.cboPaletteName)
        Me.pnlDesingerChart.Controls.Add(Me.chkShowTitle)
        Me.pnlDesingerChart.Controls.Add(Me.pnlChartControl)
        Me.pnlDesingerChart.Controls.Add(Me.chkShowInLegend)
        Me.pnlDesingerChart.Controls.Add(Me.Label7)
        Me.pnlDesingerChart.Controls.Add(Me.Label13)
        Me.pnlDesingerChart.Controls.Add(Me.pnlValueSummaryFunction)
        Me.pnlDesingerChart.Controls.Add(Me.cboArgument)
        Me.pnlDesingerChart.Controls.Add(Me.Label2)
        Me.pnlDesingerChart.Controls.Add(Me.Label11)
        Me.pnlDesingerChart.Controls.Add(Me.cboChartType)
        Me.pnlDesingerChart.Controls.Add(Me.pnlScaleMode)
        Me.pnlDesingerChart.Controls.Add(Me.Label3)
        Me.pnlDesingerChart.Location = New System.Drawing.Point(2, 22)
        Me.pnlDesingerChart.Name = "pnlDesingerChart"
        Me.pnlDesingerChart.Size = New System.Drawing.Size(896, 66)
        Me.pnlDesingerChart.TabIndex = 78
        Me.pnlDesingerChart.Visible = False
        '
        'pnlValueSummaryFunction
        '
        Me.pnlValueSummaryFunction.BackColor = System.Drawing.Color.Transparent
        Me.pnlValueSummaryFunction.Controls.Add(Me.cboValueField)
        Me.pnlValueSummaryFunction.Controls.Add(Me.Label12)
        Me.pnlValueSummaryFunction.Controls.Add(Me.cboValue)
        Me.pnlValueSummaryFunction.Location = New System.Drawing.Point(23, 163)
        Me.pnlValueSummaryFunction.Name = "pnlValueSummaryFunction"
        Me.pnlValueSummaryFunction.Size = New System.Drawing.Size(372, 31)
        Me.pnlValueSummaryFunction.TabIndex = 83
        '
        'pnlDesingerPivot
        '
        Me.pnlDesingerPivot.Controls.Add(Me.splitContainerControl1)
        Me.pnlDesingerPivot.Location = New System.Drawing.Point(5, 252)
        Me.pnlDesingerPivot.Name = "pnlDesingerPivot"
        Me.pnlDesingerPivot.Size = New System.Drawing.Size(896, 96)
        Me.pnlDesingerPivot.TabIndex = 80
        Me.pnlDesingerPivot.Visible = False
        '
        'splitContainerControl1
        '
        Me.splitContainerControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitContainerControl1.Location = New System.Drawing.Point(23, 14)
        Me.splitContainerControl1.Name = "splitContainerControl1"
        '
        'splitContainerControl1.Panel1
        '
        Me.splitContainerControl1.Panel1.Controls.Add(Me.SplitContainerControl2)
        Me.splitContainerControl1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.splitContainerControl1.Panel1.Text = "Panel1"
        '
        'splitContainerControl1.Panel2
        '
        Me.splitContainerControl1.Panel2.Controls.Add(Me.pnlPivotControl)
        Me.splitContainerControl1.Panel2.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.splitContainerControl1.Panel2.Text = "Panel2"
        Me.splitContainerControl1.Size = New System.Drawing.Size(856, 72)
        Me.splitContainerControl1.SplitterPosition = 459
        Me.splitContainerControl1.TabIndex = 77
        Me.splitContainerControl1.Text = "splitContainerControl1"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.GridEX1PivotFields)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.btnProperty)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainerControl2.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.pnlPivotFieldsCustomization)
        Me.SplitContainerControl2.Panel2.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(455, 72)
        Me.SplitContainerControl2.SplitterPosition = 207
        Me.SplitContainerControl2.TabIndex = 78
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboPivotSkin)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(203, 22)
        Me.Panel1.TabIndex = 77
        '
        'pnlPivotFieldsCustomization
        '
        Me.pnlPivotFieldsCustomization.BackColor = System.Drawing.Color.AntiqueWhite
        Me.pnlPivotFieldsCustomization.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPivotFieldsCustomization.Location = New System.Drawing.Point(4, 0)
        Me.pnlPivotFieldsCustomization.Name = "pnlPivotFieldsCustomization"
        Me.pnlPivotFieldsCustomization.Size = New System.Drawing.Size(239, 72)
        Me.pnlPivotFieldsCustomization.TabIndex = 10
        '
        'pnlDesingerGuage
        '
        Me.pnlDesingerGuage.Controls.Add(Me.btnGuageStyleChooser)
        Me.pnlDesingerGuage.Controls.Add(Me.btnGuageStyleManager)
        Me.pnlDesingerGuage.Controls.Add(Me.ComboBox4)
        Me.pnlDesingerGuage.Controls.Add(Me.TextBox1)
        Me.pnlDesingerGuage.Controls.Add(Me.TextBox2)
        Me.pnlDesingerGuage.Controls.Add(Me.ComboBox5)
        Me.pnlDesingerGuage.Controls.Add(Me.CheckEdit1)
        Me.pnlDesingerGuage.Controls.Add(Me.pnlGuageControl)
        Me.pnlDesingerGuage.Controls.Add(Me.CheckEdit2)
        Me.pnlDesingerGuage.Controls.Add(Me.Label22)
        Me.pnlDesingerGuage.Controls.Add(Me.Label23)
        Me.pnlDesingerGuage.Controls.Add(Me.Panel2)
        Me.pnlDesingerGuage.Controls.Add(Me.ComboBox8)
        Me.pnlDesingerGuage.Controls.Add(Me.Label25)
        Me.pnlDesingerGuage.Controls.Add(Me.Label26)
        Me.pnlDesingerGuage.Controls.Add(Me.ComboBox9)
        Me.pnlDesingerGuage.Controls.Add(Me.Label30)
        Me.pnlDesingerGuage.Location = New System.Drawing.Point(6, 176)
        Me.pnlDesingerGuage.Name = "pnlDesingerGuage"
        Me.pnlDesingerGuage.Size = New System.Drawing.Size(896, 67)
        Me.pnlDesingerGuage.TabIndex = 86
        Me.pnlDesingerGuage.Visible = False
        '
        'btnGuageStyleChooser
        '
        Me.btnGuageStyleChooser.BackColor = System.Drawing.SystemColors.Control
        Me.btnGuageStyleChooser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGuageStyleChooser.ImageKey = "imgGauge.png"
        Me.btnGuageStyleChooser.ImageList = Me.ImageList1
        Me.btnGuageStyleChooser.Location = New System.Drawing.Point(153, 240)
        Me.btnGuageStyleChooser.Name = "btnGuageStyleChooser"
        Me.btnGuageStyleChooser.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnGuageStyleChooser.Size = New System.Drawing.Size(124, 30)
        Me.btnGuageStyleChooser.TabIndex = 87
        Me.btnGuageStyleChooser.Text = "   Select Style"
        Me.btnGuageStyleChooser.UseVisualStyleBackColor = False
        '
        'btnGuageStyleManager
        '
        Me.btnGuageStyleManager.BackColor = System.Drawing.SystemColors.Control
        Me.btnGuageStyleManager.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGuageStyleManager.ImageKey = "imgGauge.png"
        Me.btnGuageStyleManager.ImageList = Me.ImageList1
        Me.btnGuageStyleManager.Location = New System.Drawing.Point(153, 204)
        Me.btnGuageStyleManager.Name = "btnGuageStyleManager"
        Me.btnGuageStyleManager.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnGuageStyleManager.Size = New System.Drawing.Size(124, 30)
        Me.btnGuageStyleManager.TabIndex = 86
        Me.btnGuageStyleManager.Text = "   Style Manager"
        Me.btnGuageStyleManager.UseVisualStyleBackColor = False
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox4.Location = New System.Drawing.Point(300, 103)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(84, 21)
        Me.ComboBox4.TabIndex = 85
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(153, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(231, 21)
        Me.TextBox1.TabIndex = 1
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(153, 41)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(231, 21)
        Me.TextBox2.TabIndex = 3
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Enabled = False
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox5.Location = New System.Drawing.Point(152, 103)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(144, 21)
        Me.ComboBox5.TabIndex = 0
        '
        'CheckEdit1
        '
        Me.CheckEdit1.EditValue = True
        Me.CheckEdit1.Enabled = False
        Me.CheckEdit1.Location = New System.Drawing.Point(130, 19)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Size = New System.Drawing.Size(18, 19)
        Me.CheckEdit1.TabIndex = 0
        '
        'pnlGuageControl
        '
        Me.pnlGuageControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGuageControl.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlGuageControl.Location = New System.Drawing.Point(414, 15)
        Me.pnlGuageControl.Name = "pnlGuageControl"
        Me.pnlGuageControl.Size = New System.Drawing.Size(465, 40)
        Me.pnlGuageControl.TabIndex = 8
        '
        'CheckEdit2
        '
        Me.CheckEdit2.EditValue = True
        Me.CheckEdit2.Enabled = False
        Me.CheckEdit2.Location = New System.Drawing.Point(130, 44)
        Me.CheckEdit2.Name = "CheckEdit2"
        Me.CheckEdit2.Size = New System.Drawing.Size(18, 19)
        Me.CheckEdit2.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Enabled = False
        Me.Label22.Location = New System.Drawing.Point(100, 107)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "Palette:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Enabled = False
        Me.Label23.Location = New System.Drawing.Point(82, 41)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(46, 13)
        Me.Label23.TabIndex = 84
        Me.Label23.Text = "Legend:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ComboBox6)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.ComboBox7)
        Me.Panel2.Enabled = False
        Me.Panel2.Location = New System.Drawing.Point(23, 163)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(372, 31)
        Me.Panel2.TabIndex = 83
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(203, 4)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(158, 21)
        Me.ComboBox6.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(84, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(37, 13)
        Me.Label24.TabIndex = 81
        Me.Label24.Text = "Value:"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"Count", "Sum", "Average", "Min", "Max"})
        Me.ComboBox7.Location = New System.Drawing.Point(129, 4)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(71, 21)
        Me.ComboBox7.TabIndex = 0
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.Enabled = False
        Me.ComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(152, 139)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(231, 21)
        Me.ComboBox8.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Enabled = False
        Me.Label25.Location = New System.Drawing.Point(112, 81)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 13)
        Me.Label25.TabIndex = 77
        Me.Label25.Text = "Type:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Enabled = False
        Me.Label26.Location = New System.Drawing.Point(69, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(61, 13)
        Me.Label26.TabIndex = 83
        Me.Label26.Text = "Chart Title:"
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.Enabled = False
        Me.ComboBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(152, 77)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(231, 21)
        Me.ComboBox9.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Enabled = False
        Me.Label30.Location = New System.Drawing.Point(111, 143)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(33, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Text = "Field:"
        '
        'pnlDesingerList
        '
        Me.pnlDesingerList.Controls.Add(Me.lstFieldsVisible)
        Me.pnlDesingerList.Controls.Add(Me.ComboBox3)
        Me.pnlDesingerList.Controls.Add(Me.lstFieldsAvailable)
        Me.pnlDesingerList.Controls.Add(Me.pnlGridExControl)
        Me.pnlDesingerList.Controls.Add(Me.ComboBox1)
        Me.pnlDesingerList.Controls.Add(Me.Label21)
        Me.pnlDesingerList.Controls.Add(Me.ComboBox2)
        Me.pnlDesingerList.Controls.Add(Me.Label20)
        Me.pnlDesingerList.Location = New System.Drawing.Point(8, 94)
        Me.pnlDesingerList.Name = "pnlDesingerList"
        Me.pnlDesingerList.Size = New System.Drawing.Size(886, 71)
        Me.pnlDesingerList.TabIndex = 79
        Me.pnlDesingerList.Visible = False
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectTeams, Me.mnuSelectorRefresh})
        Me.UiCommandManager1.CommandsStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("fe59696a-1587-4507-ac3f-815b9294f84f")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectNone1, Me.mnuSelectTeams1, Me.Separator1, Me.mnuSelectorRefresh1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuSelectAll1
        '
        Me.mnuSelectAll1.Key = "mnuSelectAll"
        Me.mnuSelectAll1.Name = "mnuSelectAll1"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'mnuSelectTeams1
        '
        Me.mnuSelectTeams1.Key = "mnuSelectTeams"
        Me.mnuSelectTeams1.Name = "mnuSelectTeams1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuSelectorRefresh1
        '
        Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'mnuSelectTeams
        '
        Me.mnuSelectTeams.Image = CType(resources.GetObject("mnuSelectTeams.Image"), System.Drawing.Image)
        Me.mnuSelectTeams.Key = "mnuSelectTeams"
        Me.mnuSelectTeams.Name = "mnuSelectTeams"
        Me.mnuSelectTeams.Text = "Select Teams"
        '
        'mnuSelectorRefresh
        '
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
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
        Me.TopRebar1.Size = New System.Drawing.Size(930, 0)
        '
        'frmDashboardDesigner
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(930, 692)
        Me.Controls.Add(Me.pnlDesigner)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDashboardDesigner"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dashboard Filters and Designer"
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScaleMode.ResumeLayout(False)
        Me.pnlScaleMode.PerformLayout()
        CType(Me.chkShowInLegend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX1PivotFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeferUpdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelTablesSecurity.ResumeLayout(False)
        Me.UsrPanelTablesSecurity.PerformLayout()
        CType(Me.chkPullTopLevelEntity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        CType(Me.chkBorderDashboard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBorderChart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFooter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowheader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlActivityOptions.ResumeLayout(False)
        CType(Me.chkACTOLEReader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityOther.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityOnlyTimeless.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityCleared.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.UsrPanelFilterOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelFilterOptions.ResumeLayout(False)
        CType(Me.UsrPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUsers.ResumeLayout(False)
        CType(Me.UsrPanelDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelDateRange.ResumeLayout(False)
        Me.pnlDesigner.ResumeLayout(False)
        CType(Me.pnlDashboardDesigner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDashboardDesigner.ResumeLayout(False)
        CType(Me.pnlDesingerChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDesingerChart.ResumeLayout(False)
        Me.pnlDesingerChart.PerformLayout()
        Me.pnlValueSummaryFunction.ResumeLayout(False)
        Me.pnlValueSummaryFunction.PerformLayout()
        CType(Me.pnlDesingerPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDesingerPivot.ResumeLayout(False)
        CType(Me.splitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.pnlDesingerGuage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDesingerGuage.ResumeLayout(False)
        Me.pnlDesingerGuage.PerformLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pnlDesingerList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDesingerList.ResumeLayout(False)
        Me.pnlDesingerList.PerformLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
