Partial Class frmWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizard))
        Me.panelBottom = New System.Windows.Forms.Panel
        Me.uiBtnNext = New System.Windows.Forms.Button
        Me.uiBtnFinish = New System.Windows.Forms.Button
        Me.uiBtnBack = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.lblPreview = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panelFill = New System.Windows.Forms.Panel
        Me.wizReportData = New System.Windows.Forms.Panel
        Me.GridExReportTypes = New Janus.Windows.GridEX.GridEX
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.lstParentTable = New System.Windows.Forms.ListBox
        Me.panelReportDataOptions = New System.Windows.Forms.Panel
        Me.pnlChildren = New System.Windows.Forms.Panel
        Me.uibtnNewGroup = New Janus.Windows.EditControls.UIButton
        Me.lstChildrenSelected = New System.Windows.Forms.TreeView
        Me.lstChildrenAvailable = New System.Windows.Forms.TreeView
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.pnlMultiColumn = New System.Windows.Forms.Panel
        Me.Label44 = New System.Windows.Forms.Label
        Me.numMultiColumnWidth = New System.Windows.Forms.NumericUpDown
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.numMultiColumnSpacing = New System.Windows.Forms.NumericUpDown
        Me.numMultiColumnCount = New System.Windows.Forms.NumericUpDown
        Me.cboMultiColumnLayout = New System.Windows.Forms.ComboBox
        Me.cboMultiColumnMode = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkSystemTables = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.wizChild1 = New System.Windows.Forms.Panel
        Me.cboParentFilter1 = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.lblPreview2 = New System.Windows.Forms.Label
        Me.lbSelectedChild1FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbAvailChild1FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbSelectedChild1FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbAvailChild1FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbSelectedChild1Fields = New System.Windows.Forms.ListBox
        Me.lbAvailChild1Fields = New System.Windows.Forms.ListBox
        Me.uibtnAddGroup_child1 = New Janus.Windows.EditControls.UIButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.uibtnRemoveGroup_child1 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAddSort_child1 = New Janus.Windows.EditControls.UIButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.uibtnRemoveSort_child1 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveDown_child1 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAdd_child1 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveUp_child1 = New Janus.Windows.EditControls.UIButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.uibtnRemove_child1 = New Janus.Windows.EditControls.UIButton
        Me.wizlAttributes = New System.Windows.Forms.Panel
        Me.cboScriptlanguage = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.panelOrientation = New System.Windows.Forms.Panel
        Me.radOrientationPotraint = New System.Windows.Forms.RadioButton
        Me.radOrientationLandscape = New System.Windows.Forms.RadioButton
        Me.cboReportStyle = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.txtReportName = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.wizMaster = New System.Windows.Forms.Panel
        Me.lbSelectedParentFieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbAvailParentFieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbSelectedParentFieldsSorting = New System.Windows.Forms.ListBox
        Me.lblPreview1 = New System.Windows.Forms.Label
        Me.lbAvailParentFieldsSorting = New System.Windows.Forms.ListBox
        Me.lbSelectedParentFields = New System.Windows.Forms.ListBox
        Me.lbAvailParentFields = New System.Windows.Forms.ListBox
        Me.uibtnAddGroup_Parent = New Janus.Windows.EditControls.UIButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.uibtnRemoveGroup_Parent = New Janus.Windows.EditControls.UIButton
        Me.uibtnAddSort_Parent = New Janus.Windows.EditControls.UIButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.uibtnRemoveSort_Parent = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown_Parent = New Janus.Windows.EditControls.UIButton
        Me.uibtnAdd_Parent = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp_Parent = New Janus.Windows.EditControls.UIButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.uibtnRemove_Parent = New Janus.Windows.EditControls.UIButton
        Me.wizWelcome = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.wizChild3 = New System.Windows.Forms.Panel
        Me.lblPreview4 = New System.Windows.Forms.Label
        Me.cboParentFilter3 = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.lbSelectedChild3FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbAvailChild3FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbSelectedChild3FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbAvailChild3FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbSelectedChild3Fields = New System.Windows.Forms.ListBox
        Me.lbAvailChild3Fields = New System.Windows.Forms.ListBox
        Me.uibtnAddGroup_child3 = New Janus.Windows.EditControls.UIButton
        Me.Label20 = New System.Windows.Forms.Label
        Me.uibtnRemoveGroup_child3 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAddSort_child3 = New Janus.Windows.EditControls.UIButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.uibtnRemoveSort_child3 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveDown_child3 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAdd_child3 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveUp_child3 = New Janus.Windows.EditControls.UIButton
        Me.Label22 = New System.Windows.Forms.Label
        Me.uibtnRemove_child3 = New Janus.Windows.EditControls.UIButton
        Me.wizChild2 = New System.Windows.Forms.Panel
        Me.cboParentFilter2 = New System.Windows.Forms.ComboBox
        Me.lblPreview3 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.lbSelectedChild2FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbAvailChild2FieldsGrouping = New System.Windows.Forms.ListBox
        Me.lbSelectedChild2FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbAvailChild2FieldsSorting = New System.Windows.Forms.ListBox
        Me.lbSelectedChild2Fields = New System.Windows.Forms.ListBox
        Me.lbAvailChild2Fields = New System.Windows.Forms.ListBox
        Me.uibtnAddGroup_child2 = New Janus.Windows.EditControls.UIButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.uibtnRemoveGroup_child2 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAddSort_child2 = New Janus.Windows.EditControls.UIButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.uibtnRemoveSort_child2 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveDown_child2 = New Janus.Windows.EditControls.UIButton
        Me.uibtnAdd_child2 = New Janus.Windows.EditControls.UIButton
        Me.uibtnMoveUp_child2 = New Janus.Windows.EditControls.UIButton
        Me.Label19 = New System.Windows.Forms.Label
        Me.uibtnRemove_child2 = New Janus.Windows.EditControls.UIButton
        Me.wizFinished = New System.Windows.Forms.Panel
        Me.picCheckedFlag = New System.Windows.Forms.PictureBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.panelLeftSidePreview = New System.Windows.Forms.Panel
        Me.picWizard = New System.Windows.Forms.PictureBox
        Me.lblReportType = New System.Windows.Forms.Label
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.imgReport = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelWizard = New System.Windows.Forms.Panel
        Me.ImageListReportTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.chkApplyOddEvenStyle = New System.Windows.Forms.CheckBox
        Me.cboSecurity = New System.Windows.Forms.ComboBox
        Me.panelBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panelFill.SuspendLayout()
        Me.wizReportData.SuspendLayout()
        CType(Me.GridExReportTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelReportDataOptions.SuspendLayout()
        Me.pnlChildren.SuspendLayout()
        Me.pnlMultiColumn.SuspendLayout()
        CType(Me.numMultiColumnWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMultiColumnSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMultiColumnCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizChild1.SuspendLayout()
        Me.wizlAttributes.SuspendLayout()
        Me.panelOrientation.SuspendLayout()
        Me.wizMaster.SuspendLayout()
        Me.wizWelcome.SuspendLayout()
        Me.wizChild3.SuspendLayout()
        Me.wizChild2.SuspendLayout()
        Me.wizFinished.SuspendLayout()
        CType(Me.picCheckedFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLeftSidePreview.SuspendLayout()
        CType(Me.picWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelWizard.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelBottom
        '
        Me.panelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.panelBottom.Controls.Add(Me.uiBtnNext)
        Me.panelBottom.Controls.Add(Me.uiBtnFinish)
        Me.panelBottom.Controls.Add(Me.uiBtnBack)
        Me.panelBottom.Controls.Add(Me.uiBtnCancel)
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelBottom.Location = New System.Drawing.Point(0, 501)
        Me.panelBottom.Name = "panelBottom"
        Me.panelBottom.Size = New System.Drawing.Size(688, 47)
        Me.panelBottom.TabIndex = 7
        '
        'uiBtnNext
        '
        Me.uiBtnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNext.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.Location = New System.Drawing.Point(440, 9)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnNext.TabIndex = 0
        Me.uiBtnNext.Text = "&Next >"
        Me.uiBtnNext.UseVisualStyleBackColor = False
        '
        'uiBtnFinish
        '
        Me.uiBtnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFinish.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFinish.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFinish.Location = New System.Drawing.Point(521, 9)
        Me.uiBtnFinish.Name = "uiBtnFinish"
        Me.uiBtnFinish.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnFinish.TabIndex = 1
        Me.uiBtnFinish.Text = "&Finish"
        Me.uiBtnFinish.UseVisualStyleBackColor = False
        '
        'uiBtnBack
        '
        Me.uiBtnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnBack.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnBack.Enabled = False
        Me.uiBtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBack.Location = New System.Drawing.Point(359, 9)
        Me.uiBtnBack.Name = "uiBtnBack"
        Me.uiBtnBack.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnBack.TabIndex = 2
        Me.uiBtnBack.Text = "< &Back"
        Me.uiBtnBack.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(604, 9)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'lblPreview
        '
        Me.lblPreview.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPreview.Location = New System.Drawing.Point(4, 226)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(151, 121)
        Me.lblPreview.TabIndex = 43
        Me.lblPreview.Text = "lblPreview"
        Me.lblPreview.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.panelFill)
        Me.Panel1.Controls.Add(Me.panelLeftSidePreview)
        Me.Panel1.Controls.Add(Me.panelBottom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(688, 548)
        Me.Panel1.TabIndex = 8
        '
        'panelFill
        '
        Me.panelFill.BackColor = System.Drawing.Color.White
        Me.panelFill.Controls.Add(Me.wizlAttributes)
        Me.panelFill.Controls.Add(Me.wizMaster)
        Me.panelFill.Controls.Add(Me.wizWelcome)
        Me.panelFill.Controls.Add(Me.wizChild3)
        Me.panelFill.Controls.Add(Me.wizChild2)
        Me.panelFill.Controls.Add(Me.wizFinished)
        Me.panelFill.Controls.Add(Me.wizReportData)
        Me.panelFill.Controls.Add(Me.wizChild1)
        Me.panelFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelFill.Location = New System.Drawing.Point(161, 0)
        Me.panelFill.Name = "panelFill"
        Me.panelFill.Size = New System.Drawing.Size(527, 501)
        Me.panelFill.TabIndex = 46
        '
        'wizReportData
        '
        Me.wizReportData.Controls.Add(Me.GridExReportTypes)
        Me.wizReportData.Controls.Add(Me.Label46)
        Me.wizReportData.Controls.Add(Me.Label45)
        Me.wizReportData.Controls.Add(Me.lstParentTable)
        Me.wizReportData.Controls.Add(Me.panelReportDataOptions)
        Me.wizReportData.Controls.Add(Me.chkSystemTables)
        Me.wizReportData.Controls.Add(Me.Label24)
        Me.wizReportData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizReportData.Location = New System.Drawing.Point(0, 0)
        Me.wizReportData.Name = "wizReportData"
        Me.wizReportData.Size = New System.Drawing.Size(527, 501)
        Me.wizReportData.TabIndex = 13
        '
        'GridExReportTypes
        '
        Me.GridExReportTypes.AllowCardSizing = False
        Me.GridExReportTypes.AllowColumnDrag = False
        Me.GridExReportTypes.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReportTypes.ColumnAutoResize = True
        Me.GridExReportTypes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout2.LayoutString = resources.GetString("GridExReportTypes_DesignTimeLayout.LayoutString")
        Me.GridExReportTypes.DesignTimeLayout = GridEXLayout2
        Me.GridExReportTypes.EmptyRows = True
        Me.GridExReportTypes.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridExReportTypes.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridExReportTypes.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridExReportTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GridExReportTypes.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridExReportTypes.GroupByBoxVisible = False
        Me.GridExReportTypes.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExReportTypes.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridExReportTypes.Location = New System.Drawing.Point(274, 89)
        Me.GridExReportTypes.Name = "GridExReportTypes"
        Me.GridExReportTypes.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Blue
        Me.GridExReportTypes.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReportTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridExReportTypes.SettingsKey = "ReportDesignerGridExExReports"
        Me.GridExReportTypes.Size = New System.Drawing.Size(229, 214)
        Me.GridExReportTypes.TabIndex = 69
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label46.Location = New System.Drawing.Point(278, 66)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(107, 18)
        Me.Label46.TabIndex = 68
        Me.Label46.Text = "Report Type"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label45.Location = New System.Drawing.Point(30, 66)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(113, 18)
        Me.Label45.TabIndex = 67
        Me.Label45.Text = "Report Table"
        '
        'lstParentTable
        '
        Me.lstParentTable.FormattingEnabled = True
        Me.lstParentTable.ItemHeight = 15
        Me.lstParentTable.Location = New System.Drawing.Point(30, 89)
        Me.lstParentTable.Name = "lstParentTable"
        Me.lstParentTable.Size = New System.Drawing.Size(212, 214)
        Me.lstParentTable.TabIndex = 65
        '
        'panelReportDataOptions
        '
        Me.panelReportDataOptions.Controls.Add(Me.pnlChildren)
        Me.panelReportDataOptions.Controls.Add(Me.pnlMultiColumn)
        Me.panelReportDataOptions.Location = New System.Drawing.Point(30, 340)
        Me.panelReportDataOptions.Name = "panelReportDataOptions"
        Me.panelReportDataOptions.Size = New System.Drawing.Size(473, 151)
        Me.panelReportDataOptions.TabIndex = 64
        '
        'pnlChildren
        '
        Me.pnlChildren.Controls.Add(Me.uibtnNewGroup)
        Me.pnlChildren.Controls.Add(Me.lstChildrenSelected)
        Me.pnlChildren.Controls.Add(Me.lstChildrenAvailable)
        Me.pnlChildren.Controls.Add(Me.Label3)
        Me.pnlChildren.Controls.Add(Me.uiBtnMoveDown)
        Me.pnlChildren.Controls.Add(Me.uiBtnAdd)
        Me.pnlChildren.Controls.Add(Me.uiBtnMoveUp)
        Me.pnlChildren.Controls.Add(Me.uiBtnRemove)
        Me.pnlChildren.Location = New System.Drawing.Point(342, 9)
        Me.pnlChildren.Name = "pnlChildren"
        Me.pnlChildren.Size = New System.Drawing.Size(128, 124)
        Me.pnlChildren.TabIndex = 37
        '
        'uibtnNewGroup
        '
        Me.uibtnNewGroup.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnNewGroup.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnNewGroup.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnNewGroup.ImageKey = "Report"
        Me.uibtnNewGroup.Location = New System.Drawing.Point(201, 131)
        Me.uibtnNewGroup.Name = "uibtnNewGroup"
        Me.uibtnNewGroup.Size = New System.Drawing.Size(70, 26)
        Me.uibtnNewGroup.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnNewGroup.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnNewGroup.TabIndex = 37
        Me.uibtnNewGroup.Text = "New Group"
        Me.uibtnNewGroup.UseThemes = False
        Me.uibtnNewGroup.Visible = False
        '
        'lstChildrenSelected
        '
        Me.lstChildrenSelected.AllowDrop = True
        Me.lstChildrenSelected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstChildrenSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChildrenSelected.FullRowSelect = True
        Me.lstChildrenSelected.ImageKey = "Report"
        Me.lstChildrenSelected.Indent = 15
        Me.lstChildrenSelected.ItemHeight = 16
        Me.lstChildrenSelected.Location = New System.Drawing.Point(276, 21)
        Me.lstChildrenSelected.Name = "lstChildrenSelected"
        Me.lstChildrenSelected.Size = New System.Drawing.Size(196, 109)
        Me.lstChildrenSelected.TabIndex = 36
        '
        'lstChildrenAvailable
        '
        Me.lstChildrenAvailable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstChildrenAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChildrenAvailable.FullRowSelect = True
        Me.lstChildrenAvailable.Location = New System.Drawing.Point(5, 22)
        Me.lstChildrenAvailable.Name = "lstChildrenAvailable"
        Me.lstChildrenAvailable.ShowLines = False
        Me.lstChildrenAvailable.ShowPlusMinus = False
        Me.lstChildrenAvailable.ShowRootLines = False
        Me.lstChildrenAvailable.Size = New System.Drawing.Size(190, 109)
        Me.lstChildrenAvailable.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(241, 16)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "1-to-many tables to include in this report"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveDown.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveDown.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(201, 104)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnMoveDown.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveDown.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnMoveDown.TabIndex = 33
        Me.uiBtnMoveDown.Text = "Move Down"
        Me.uiBtnMoveDown.UseThemes = False
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnAdd.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnAdd.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdd.Location = New System.Drawing.Point(201, 21)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnAdd.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnAdd.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnAdd.TabIndex = 30
        Me.uiBtnAdd.Text = "Add -->"
        Me.uiBtnAdd.UseThemes = False
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveUp.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveUp.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(201, 79)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnMoveUp.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveUp.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnMoveUp.TabIndex = 32
        Me.uiBtnMoveUp.Text = "Move Up"
        Me.uiBtnMoveUp.UseThemes = False
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnRemove.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnRemove.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRemove.Location = New System.Drawing.Point(201, 46)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnRemove.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnRemove.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnRemove.TabIndex = 31
        Me.uiBtnRemove.Text = "<- Remove"
        Me.uiBtnRemove.UseThemes = False
        '
        'pnlMultiColumn
        '
        Me.pnlMultiColumn.Controls.Add(Me.Label44)
        Me.pnlMultiColumn.Controls.Add(Me.numMultiColumnWidth)
        Me.pnlMultiColumn.Controls.Add(Me.Label43)
        Me.pnlMultiColumn.Controls.Add(Me.Label42)
        Me.pnlMultiColumn.Controls.Add(Me.Label37)
        Me.pnlMultiColumn.Controls.Add(Me.Label32)
        Me.pnlMultiColumn.Controls.Add(Me.numMultiColumnSpacing)
        Me.pnlMultiColumn.Controls.Add(Me.numMultiColumnCount)
        Me.pnlMultiColumn.Controls.Add(Me.cboMultiColumnLayout)
        Me.pnlMultiColumn.Controls.Add(Me.cboMultiColumnMode)
        Me.pnlMultiColumn.Controls.Add(Me.Label1)
        Me.pnlMultiColumn.Location = New System.Drawing.Point(0, 9)
        Me.pnlMultiColumn.Name = "pnlMultiColumn"
        Me.pnlMultiColumn.Size = New System.Drawing.Size(332, 139)
        Me.pnlMultiColumn.TabIndex = 38
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(60, 96)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(88, 15)
        Me.Label44.TabIndex = 45
        Me.Label44.Text = "Column width :"
        '
        'numMultiColumnWidth
        '
        Me.numMultiColumnWidth.Location = New System.Drawing.Point(151, 91)
        Me.numMultiColumnWidth.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.numMultiColumnWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMultiColumnWidth.Name = "numMultiColumnWidth"
        Me.numMultiColumnWidth.Size = New System.Drawing.Size(159, 21)
        Me.numMultiColumnWidth.TabIndex = 4
        Me.numMultiColumnWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(46, 119)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(102, 15)
        Me.Label43.TabIndex = 43
        Me.Label43.Text = "Column spacing :"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(59, 73)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(89, 15)
        Me.Label42.TabIndex = 42
        Me.Label42.Text = "Column count :"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(28, 49)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 15)
        Me.Label37.TabIndex = 41
        Me.Label37.Text = "Multi-column layout :"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(28, 24)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 15)
        Me.Label32.TabIndex = 40
        Me.Label32.Text = "Multi-column mode :"
        '
        'numMultiColumnSpacing
        '
        Me.numMultiColumnSpacing.Location = New System.Drawing.Point(151, 115)
        Me.numMultiColumnSpacing.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numMultiColumnSpacing.Name = "numMultiColumnSpacing"
        Me.numMultiColumnSpacing.Size = New System.Drawing.Size(159, 21)
        Me.numMultiColumnSpacing.TabIndex = 5
        '
        'numMultiColumnCount
        '
        Me.numMultiColumnCount.Location = New System.Drawing.Point(151, 68)
        Me.numMultiColumnCount.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numMultiColumnCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMultiColumnCount.Name = "numMultiColumnCount"
        Me.numMultiColumnCount.Size = New System.Drawing.Size(159, 21)
        Me.numMultiColumnCount.TabIndex = 3
        Me.numMultiColumnCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboMultiColumnLayout
        '
        Me.cboMultiColumnLayout.FormattingEnabled = True
        Me.cboMultiColumnLayout.Items.AddRange(New Object() {"First Down, then Accross", "First Accross, then Down"})
        Me.cboMultiColumnLayout.Location = New System.Drawing.Point(151, 43)
        Me.cboMultiColumnLayout.Name = "cboMultiColumnLayout"
        Me.cboMultiColumnLayout.Size = New System.Drawing.Size(160, 23)
        Me.cboMultiColumnLayout.TabIndex = 2
        '
        'cboMultiColumnMode
        '
        Me.cboMultiColumnMode.FormattingEnabled = True
        Me.cboMultiColumnMode.Items.AddRange(New Object() {"None", "Use Column Count", "Use Column Width"})
        Me.cboMultiColumnMode.Location = New System.Drawing.Point(151, 18)
        Me.cboMultiColumnMode.Name = "cboMultiColumnMode"
        Me.cboMultiColumnMode.Size = New System.Drawing.Size(160, 23)
        Me.cboMultiColumnMode.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Multi-column options"
        '
        'chkSystemTables
        '
        Me.chkSystemTables.AutoSize = True
        Me.chkSystemTables.Location = New System.Drawing.Point(30, 307)
        Me.chkSystemTables.Name = "chkSystemTables"
        Me.chkSystemTables.Size = New System.Drawing.Size(109, 19)
        Me.chkSystemTables.TabIndex = 57
        Me.chkSystemTables.Text = "Show all tables"
        Me.chkSystemTables.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label24.Location = New System.Drawing.Point(30, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(385, 18)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "Select the report data source and report style"
        '
        'wizChild1
        '
        Me.wizChild1.Controls.Add(Me.cboParentFilter1)
        Me.wizChild1.Controls.Add(Me.Label39)
        Me.wizChild1.Controls.Add(Me.lblPreview2)
        Me.wizChild1.Controls.Add(Me.lbSelectedChild1FieldsGrouping)
        Me.wizChild1.Controls.Add(Me.lbAvailChild1FieldsGrouping)
        Me.wizChild1.Controls.Add(Me.lbSelectedChild1FieldsSorting)
        Me.wizChild1.Controls.Add(Me.lbAvailChild1FieldsSorting)
        Me.wizChild1.Controls.Add(Me.lbSelectedChild1Fields)
        Me.wizChild1.Controls.Add(Me.lbAvailChild1Fields)
        Me.wizChild1.Controls.Add(Me.uibtnAddGroup_child1)
        Me.wizChild1.Controls.Add(Me.Label14)
        Me.wizChild1.Controls.Add(Me.uibtnRemoveGroup_child1)
        Me.wizChild1.Controls.Add(Me.uibtnAddSort_child1)
        Me.wizChild1.Controls.Add(Me.Label15)
        Me.wizChild1.Controls.Add(Me.uibtnRemoveSort_child1)
        Me.wizChild1.Controls.Add(Me.uibtnMoveDown_child1)
        Me.wizChild1.Controls.Add(Me.uibtnAdd_child1)
        Me.wizChild1.Controls.Add(Me.uibtnMoveUp_child1)
        Me.wizChild1.Controls.Add(Me.Label16)
        Me.wizChild1.Controls.Add(Me.uibtnRemove_child1)
        Me.wizChild1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizChild1.Location = New System.Drawing.Point(0, 0)
        Me.wizChild1.Name = "wizChild1"
        Me.wizChild1.Size = New System.Drawing.Size(527, 501)
        Me.wizChild1.TabIndex = 43
        '
        'cboParentFilter1
        '
        Me.cboParentFilter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentFilter1.FormattingEnabled = True
        Me.cboParentFilter1.Items.AddRange(New Object() {"All Parents", "Parents with children", "Parents with out children"})
        Me.cboParentFilter1.Location = New System.Drawing.Point(260, 450)
        Me.cboParentFilter1.Name = "cboParentFilter1"
        Me.cboParentFilter1.Size = New System.Drawing.Size(246, 23)
        Me.cboParentFilter1.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label39.Location = New System.Drawing.Point(30, 450)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(217, 18)
        Me.Label39.TabIndex = 55
        Me.Label39.Text = "Displaying parent records"
        '
        'lblPreview2
        '
        Me.lblPreview2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPreview2.Location = New System.Drawing.Point(30, 30)
        Me.lblPreview2.Name = "lblPreview2"
        Me.lblPreview2.Size = New System.Drawing.Size(433, 33)
        Me.lblPreview2.TabIndex = 47
        Me.lblPreview2.Text = "lblPreview2"
        '
        'lbSelectedChild1FieldsGrouping
        '
        Me.lbSelectedChild1FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild1FieldsGrouping.FormattingEnabled = True
        Me.lbSelectedChild1FieldsGrouping.ItemHeight = 15
        Me.lbSelectedChild1FieldsGrouping.Location = New System.Drawing.Point(305, 373)
        Me.lbSelectedChild1FieldsGrouping.Name = "lbSelectedChild1FieldsGrouping"
        Me.lbSelectedChild1FieldsGrouping.Size = New System.Drawing.Size(201, 47)
        Me.lbSelectedChild1FieldsGrouping.TabIndex = 0
        '
        'lbAvailChild1FieldsGrouping
        '
        Me.lbAvailChild1FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild1FieldsGrouping.FormattingEnabled = True
        Me.lbAvailChild1FieldsGrouping.ItemHeight = 15
        Me.lbAvailChild1FieldsGrouping.Location = New System.Drawing.Point(30, 373)
        Me.lbAvailChild1FieldsGrouping.Name = "lbAvailChild1FieldsGrouping"
        Me.lbAvailChild1FieldsGrouping.Size = New System.Drawing.Size(165, 47)
        Me.lbAvailChild1FieldsGrouping.TabIndex = 53
        '
        'lbSelectedChild1FieldsSorting
        '
        Me.lbSelectedChild1FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild1FieldsSorting.FormattingEnabled = True
        Me.lbSelectedChild1FieldsSorting.ItemHeight = 15
        Me.lbSelectedChild1FieldsSorting.Location = New System.Drawing.Point(305, 268)
        Me.lbSelectedChild1FieldsSorting.Name = "lbSelectedChild1FieldsSorting"
        Me.lbSelectedChild1FieldsSorting.Size = New System.Drawing.Size(201, 62)
        Me.lbSelectedChild1FieldsSorting.TabIndex = 52
        '
        'lbAvailChild1FieldsSorting
        '
        Me.lbAvailChild1FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild1FieldsSorting.FormattingEnabled = True
        Me.lbAvailChild1FieldsSorting.ItemHeight = 15
        Me.lbAvailChild1FieldsSorting.Location = New System.Drawing.Point(30, 268)
        Me.lbAvailChild1FieldsSorting.Name = "lbAvailChild1FieldsSorting"
        Me.lbAvailChild1FieldsSorting.Size = New System.Drawing.Size(165, 62)
        Me.lbAvailChild1FieldsSorting.TabIndex = 51
        '
        'lbSelectedChild1Fields
        '
        Me.lbSelectedChild1Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild1Fields.FormattingEnabled = True
        Me.lbSelectedChild1Fields.ItemHeight = 15
        Me.lbSelectedChild1Fields.Location = New System.Drawing.Point(305, 100)
        Me.lbSelectedChild1Fields.Name = "lbSelectedChild1Fields"
        Me.lbSelectedChild1Fields.Size = New System.Drawing.Size(201, 122)
        Me.lbSelectedChild1Fields.TabIndex = 50
        '
        'lbAvailChild1Fields
        '
        Me.lbAvailChild1Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild1Fields.FormattingEnabled = True
        Me.lbAvailChild1Fields.ItemHeight = 15
        Me.lbAvailChild1Fields.Location = New System.Drawing.Point(30, 100)
        Me.lbAvailChild1Fields.Name = "lbAvailChild1Fields"
        Me.lbAvailChild1Fields.Size = New System.Drawing.Size(165, 122)
        Me.lbAvailChild1Fields.TabIndex = 49
        '
        'uibtnAddGroup_child1
        '
        Me.uibtnAddGroup_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddGroup_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddGroup_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddGroup_child1.Location = New System.Drawing.Point(212, 373)
        Me.uibtnAddGroup_child1.Name = "uibtnAddGroup_child1"
        Me.uibtnAddGroup_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddGroup_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddGroup_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddGroup_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddGroup_child1.TabIndex = 34
        Me.uibtnAddGroup_child1.Text = "Add -->"
        Me.uibtnAddGroup_child1.UseThemes = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label14.Location = New System.Drawing.Point(30, 350)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(293, 18)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Select the grouping for the Details"
        '
        'uibtnRemoveGroup_child1
        '
        Me.uibtnRemoveGroup_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveGroup_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveGroup_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveGroup_child1.Location = New System.Drawing.Point(212, 398)
        Me.uibtnRemoveGroup_child1.Name = "uibtnRemoveGroup_child1"
        Me.uibtnRemoveGroup_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveGroup_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveGroup_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveGroup_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveGroup_child1.TabIndex = 35
        Me.uibtnRemoveGroup_child1.Text = "<- Remove"
        Me.uibtnRemoveGroup_child1.UseThemes = False
        '
        'uibtnAddSort_child1
        '
        Me.uibtnAddSort_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddSort_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddSort_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddSort_child1.Location = New System.Drawing.Point(212, 268)
        Me.uibtnAddSort_child1.Name = "uibtnAddSort_child1"
        Me.uibtnAddSort_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddSort_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddSort_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddSort_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddSort_child1.TabIndex = 34
        Me.uibtnAddSort_child1.Text = "Add -->"
        Me.uibtnAddSort_child1.UseThemes = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label15.Location = New System.Drawing.Point(30, 245)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(302, 18)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Select the sort order for the Details"
        '
        'uibtnRemoveSort_child1
        '
        Me.uibtnRemoveSort_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveSort_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveSort_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveSort_child1.Location = New System.Drawing.Point(212, 293)
        Me.uibtnRemoveSort_child1.Name = "uibtnRemoveSort_child1"
        Me.uibtnRemoveSort_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveSort_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveSort_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveSort_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveSort_child1.TabIndex = 35
        Me.uibtnRemoveSort_child1.Text = "<- Remove"
        Me.uibtnRemoveSort_child1.UseThemes = False
        '
        'uibtnMoveDown_child1
        '
        Me.uibtnMoveDown_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveDown_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveDown_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveDown_child1.Location = New System.Drawing.Point(212, 187)
        Me.uibtnMoveDown_child1.Name = "uibtnMoveDown_child1"
        Me.uibtnMoveDown_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveDown_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveDown_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveDown_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveDown_child1.TabIndex = 37
        Me.uibtnMoveDown_child1.Text = "Move Down"
        Me.uibtnMoveDown_child1.UseThemes = False
        '
        'uibtnAdd_child1
        '
        Me.uibtnAdd_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAdd_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAdd_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAdd_child1.Location = New System.Drawing.Point(212, 100)
        Me.uibtnAdd_child1.Name = "uibtnAdd_child1"
        Me.uibtnAdd_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAdd_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAdd_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAdd_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAdd_child1.TabIndex = 34
        Me.uibtnAdd_child1.Text = "Add -->"
        Me.uibtnAdd_child1.UseThemes = False
        '
        'uibtnMoveUp_child1
        '
        Me.uibtnMoveUp_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveUp_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveUp_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveUp_child1.Location = New System.Drawing.Point(212, 162)
        Me.uibtnMoveUp_child1.Name = "uibtnMoveUp_child1"
        Me.uibtnMoveUp_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveUp_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveUp_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveUp_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveUp_child1.TabIndex = 36
        Me.uibtnMoveUp_child1.Text = "Move Up"
        Me.uibtnMoveUp_child1.UseThemes = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label16.Location = New System.Drawing.Point(30, 75)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(267, 18)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Select the fields for the Details"
        '
        'uibtnRemove_child1
        '
        Me.uibtnRemove_child1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemove_child1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemove_child1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemove_child1.Location = New System.Drawing.Point(212, 125)
        Me.uibtnRemove_child1.Name = "uibtnRemove_child1"
        Me.uibtnRemove_child1.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemove_child1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemove_child1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemove_child1.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemove_child1.TabIndex = 35
        Me.uibtnRemove_child1.Text = "<- Remove"
        Me.uibtnRemove_child1.UseThemes = False
        '
        'wizlAttributes
        '
        Me.wizlAttributes.Controls.Add(Me.cboSecurity)
        Me.wizlAttributes.Controls.Add(Me.chkApplyOddEvenStyle)
        Me.wizlAttributes.Controls.Add(Me.cboScriptlanguage)
        Me.wizlAttributes.Controls.Add(Me.Label38)
        Me.wizlAttributes.Controls.Add(Me.panelOrientation)
        Me.wizlAttributes.Controls.Add(Me.cboReportStyle)
        Me.wizlAttributes.Controls.Add(Me.Label36)
        Me.wizlAttributes.Controls.Add(Me.Label35)
        Me.wizlAttributes.Controls.Add(Me.Label34)
        Me.wizlAttributes.Controls.Add(Me.txtDescription)
        Me.wizlAttributes.Controls.Add(Me.Label31)
        Me.wizlAttributes.Controls.Add(Me.Label26)
        Me.wizlAttributes.Controls.Add(Me.txtAuthor)
        Me.wizlAttributes.Controls.Add(Me.Label25)
        Me.wizlAttributes.Controls.Add(Me.Label27)
        Me.wizlAttributes.Controls.Add(Me.cboCategory)
        Me.wizlAttributes.Controls.Add(Me.txtReportName)
        Me.wizlAttributes.Controls.Add(Me.Label28)
        Me.wizlAttributes.Controls.Add(Me.Label33)
        Me.wizlAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizlAttributes.Location = New System.Drawing.Point(0, 0)
        Me.wizlAttributes.Name = "wizlAttributes"
        Me.wizlAttributes.Size = New System.Drawing.Size(527, 501)
        Me.wizlAttributes.TabIndex = 39
        '
        'cboScriptlanguage
        '
        Me.cboScriptlanguage.FormattingEnabled = True
        Me.cboScriptlanguage.Location = New System.Drawing.Point(135, 241)
        Me.cboScriptlanguage.Name = "cboScriptlanguage"
        Me.cboScriptlanguage.Size = New System.Drawing.Size(260, 23)
        Me.cboScriptlanguage.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(26, 244)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(100, 15)
        Me.Label38.TabIndex = 56
        Me.Label38.Text = "Script Language:"
        '
        'panelOrientation
        '
        Me.panelOrientation.Controls.Add(Me.radOrientationPotraint)
        Me.panelOrientation.Controls.Add(Me.radOrientationLandscape)
        Me.panelOrientation.Location = New System.Drawing.Point(135, 161)
        Me.panelOrientation.Name = "panelOrientation"
        Me.panelOrientation.Size = New System.Drawing.Size(270, 22)
        Me.panelOrientation.TabIndex = 55
        '
        'radOrientationPotraint
        '
        Me.radOrientationPotraint.AutoSize = True
        Me.radOrientationPotraint.Checked = True
        Me.radOrientationPotraint.Location = New System.Drawing.Point(0, 0)
        Me.radOrientationPotraint.Name = "radOrientationPotraint"
        Me.radOrientationPotraint.Size = New System.Drawing.Size(64, 19)
        Me.radOrientationPotraint.TabIndex = 0
        Me.radOrientationPotraint.TabStop = True
        Me.radOrientationPotraint.Text = "Portrait"
        Me.radOrientationPotraint.UseVisualStyleBackColor = True
        '
        'radOrientationLandscape
        '
        Me.radOrientationLandscape.AutoSize = True
        Me.radOrientationLandscape.Location = New System.Drawing.Point(96, 0)
        Me.radOrientationLandscape.Name = "radOrientationLandscape"
        Me.radOrientationLandscape.Size = New System.Drawing.Size(86, 19)
        Me.radOrientationLandscape.TabIndex = 46
        Me.radOrientationLandscape.Text = "Landscape"
        Me.radOrientationLandscape.UseVisualStyleBackColor = True
        '
        'cboReportStyle
        '
        Me.cboReportStyle.FormattingEnabled = True
        Me.cboReportStyle.Location = New System.Drawing.Point(134, 202)
        Me.cboReportStyle.Name = "cboReportStyle"
        Me.cboReportStyle.Size = New System.Drawing.Size(113, 23)
        Me.cboReportStyle.TabIndex = 50
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(90, 206)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(36, 15)
        Me.Label36.TabIndex = 49
        Me.Label36.Text = "Style:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(56, 162)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(70, 15)
        Me.Label35.TabIndex = 48
        Me.Label35.Text = "Orientation:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(409, 104)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 15)
        Me.Label34.TabIndex = 45
        Me.Label34.Text = "* required"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(134, 395)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(260, 43)
        Me.txtDescription.TabIndex = 5
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(54, 395)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 15)
        Me.Label31.TabIndex = 43
        Me.Label31.Text = "Description:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Enabled = False
        Me.Label26.Location = New System.Drawing.Point(73, 363)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 15)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "Security:"
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(133, 331)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(260, 21)
        Me.txtAuthor.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(81, 331)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 15)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "Author:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(68, 297)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 15)
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "Category:"
        '
        'cboCategory
        '
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Items.AddRange(New Object() {"Contacts", "Companies", "Groups", "Opportunities"})
        Me.cboCategory.Location = New System.Drawing.Point(133, 297)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(260, 23)
        Me.cboCategory.TabIndex = 2
        '
        'txtReportName
        '
        Me.txtReportName.BackColor = System.Drawing.SystemColors.Info
        Me.txtReportName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportName.Location = New System.Drawing.Point(134, 100)
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.Size = New System.Drawing.Size(260, 26)
        Me.txtReportName.TabIndex = 0
        Me.txtReportName.Text = "Untitled"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(79, 100)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(47, 15)
        Me.Label28.TabIndex = 35
        Me.Label28.Text = "Report:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label33.Location = New System.Drawing.Point(30, 30)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(150, 18)
        Me.Label33.TabIndex = 27
        Me.Label33.Text = "Report Attributes"
        '
        'wizMaster
        '
        Me.wizMaster.Controls.Add(Me.lbSelectedParentFieldsGrouping)
        Me.wizMaster.Controls.Add(Me.lbAvailParentFieldsGrouping)
        Me.wizMaster.Controls.Add(Me.lbSelectedParentFieldsSorting)
        Me.wizMaster.Controls.Add(Me.lblPreview1)
        Me.wizMaster.Controls.Add(Me.lbAvailParentFieldsSorting)
        Me.wizMaster.Controls.Add(Me.lbSelectedParentFields)
        Me.wizMaster.Controls.Add(Me.lbAvailParentFields)
        Me.wizMaster.Controls.Add(Me.uibtnAddGroup_Parent)
        Me.wizMaster.Controls.Add(Me.Label13)
        Me.wizMaster.Controls.Add(Me.uibtnRemoveGroup_Parent)
        Me.wizMaster.Controls.Add(Me.uibtnAddSort_Parent)
        Me.wizMaster.Controls.Add(Me.Label12)
        Me.wizMaster.Controls.Add(Me.uibtnRemoveSort_Parent)
        Me.wizMaster.Controls.Add(Me.uiBtnMoveDown_Parent)
        Me.wizMaster.Controls.Add(Me.uibtnAdd_Parent)
        Me.wizMaster.Controls.Add(Me.uiBtnMoveUp_Parent)
        Me.wizMaster.Controls.Add(Me.Label2)
        Me.wizMaster.Controls.Add(Me.uibtnRemove_Parent)
        Me.wizMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizMaster.Location = New System.Drawing.Point(0, 0)
        Me.wizMaster.Name = "wizMaster"
        Me.wizMaster.Size = New System.Drawing.Size(527, 501)
        Me.wizMaster.TabIndex = 16
        '
        'lbSelectedParentFieldsGrouping
        '
        Me.lbSelectedParentFieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedParentFieldsGrouping.FormattingEnabled = True
        Me.lbSelectedParentFieldsGrouping.ItemHeight = 15
        Me.lbSelectedParentFieldsGrouping.Location = New System.Drawing.Point(305, 419)
        Me.lbSelectedParentFieldsGrouping.Name = "lbSelectedParentFieldsGrouping"
        Me.lbSelectedParentFieldsGrouping.Size = New System.Drawing.Size(201, 47)
        Me.lbSelectedParentFieldsGrouping.TabIndex = 0
        '
        'lbAvailParentFieldsGrouping
        '
        Me.lbAvailParentFieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailParentFieldsGrouping.FormattingEnabled = True
        Me.lbAvailParentFieldsGrouping.ItemHeight = 15
        Me.lbAvailParentFieldsGrouping.Location = New System.Drawing.Point(30, 419)
        Me.lbAvailParentFieldsGrouping.Name = "lbAvailParentFieldsGrouping"
        Me.lbAvailParentFieldsGrouping.Size = New System.Drawing.Size(165, 47)
        Me.lbAvailParentFieldsGrouping.TabIndex = 47
        '
        'lbSelectedParentFieldsSorting
        '
        Me.lbSelectedParentFieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedParentFieldsSorting.FormattingEnabled = True
        Me.lbSelectedParentFieldsSorting.ItemHeight = 15
        Me.lbSelectedParentFieldsSorting.Location = New System.Drawing.Point(305, 314)
        Me.lbSelectedParentFieldsSorting.Name = "lbSelectedParentFieldsSorting"
        Me.lbSelectedParentFieldsSorting.Size = New System.Drawing.Size(201, 62)
        Me.lbSelectedParentFieldsSorting.TabIndex = 46
        '
        'lblPreview1
        '
        Me.lblPreview1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPreview1.Location = New System.Drawing.Point(30, 30)
        Me.lblPreview1.Name = "lblPreview1"
        Me.lblPreview1.Size = New System.Drawing.Size(427, 26)
        Me.lblPreview1.TabIndex = 46
        Me.lblPreview1.Text = "lblPreview1"
        '
        'lbAvailParentFieldsSorting
        '
        Me.lbAvailParentFieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailParentFieldsSorting.FormattingEnabled = True
        Me.lbAvailParentFieldsSorting.ItemHeight = 15
        Me.lbAvailParentFieldsSorting.Location = New System.Drawing.Point(30, 314)
        Me.lbAvailParentFieldsSorting.Name = "lbAvailParentFieldsSorting"
        Me.lbAvailParentFieldsSorting.Size = New System.Drawing.Size(165, 62)
        Me.lbAvailParentFieldsSorting.TabIndex = 45
        '
        'lbSelectedParentFields
        '
        Me.lbSelectedParentFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedParentFields.FormattingEnabled = True
        Me.lbSelectedParentFields.ItemHeight = 15
        Me.lbSelectedParentFields.Location = New System.Drawing.Point(305, 100)
        Me.lbSelectedParentFields.Name = "lbSelectedParentFields"
        Me.lbSelectedParentFields.Size = New System.Drawing.Size(201, 167)
        Me.lbSelectedParentFields.TabIndex = 44
        '
        'lbAvailParentFields
        '
        Me.lbAvailParentFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailParentFields.FormattingEnabled = True
        Me.lbAvailParentFields.ItemHeight = 15
        Me.lbAvailParentFields.Location = New System.Drawing.Point(30, 100)
        Me.lbAvailParentFields.Name = "lbAvailParentFields"
        Me.lbAvailParentFields.Size = New System.Drawing.Size(165, 167)
        Me.lbAvailParentFields.TabIndex = 43
        '
        'uibtnAddGroup_Parent
        '
        Me.uibtnAddGroup_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddGroup_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddGroup_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddGroup_Parent.Location = New System.Drawing.Point(212, 419)
        Me.uibtnAddGroup_Parent.Name = "uibtnAddGroup_Parent"
        Me.uibtnAddGroup_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnAddGroup_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddGroup_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddGroup_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uibtnAddGroup_Parent.TabIndex = 34
        Me.uibtnAddGroup_Parent.Text = "Add -->"
        Me.uibtnAddGroup_Parent.UseThemes = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(30, 394)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(292, 18)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "Select the grouping for the master"
        '
        'uibtnRemoveGroup_Parent
        '
        Me.uibtnRemoveGroup_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveGroup_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveGroup_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveGroup_Parent.Location = New System.Drawing.Point(212, 444)
        Me.uibtnRemoveGroup_Parent.Name = "uibtnRemoveGroup_Parent"
        Me.uibtnRemoveGroup_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnRemoveGroup_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveGroup_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveGroup_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uibtnRemoveGroup_Parent.TabIndex = 35
        Me.uibtnRemoveGroup_Parent.Text = "<- Remove"
        Me.uibtnRemoveGroup_Parent.UseThemes = False
        '
        'uibtnAddSort_Parent
        '
        Me.uibtnAddSort_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddSort_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddSort_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddSort_Parent.Location = New System.Drawing.Point(212, 314)
        Me.uibtnAddSort_Parent.Name = "uibtnAddSort_Parent"
        Me.uibtnAddSort_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnAddSort_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddSort_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddSort_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uibtnAddSort_Parent.TabIndex = 34
        Me.uibtnAddSort_Parent.Text = "Add -->"
        Me.uibtnAddSort_Parent.UseThemes = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label12.Location = New System.Drawing.Point(30, 289)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(301, 18)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Select the sort order for the master"
        '
        'uibtnRemoveSort_Parent
        '
        Me.uibtnRemoveSort_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveSort_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveSort_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveSort_Parent.Location = New System.Drawing.Point(212, 339)
        Me.uibtnRemoveSort_Parent.Name = "uibtnRemoveSort_Parent"
        Me.uibtnRemoveSort_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnRemoveSort_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveSort_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveSort_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uibtnRemoveSort_Parent.TabIndex = 35
        Me.uibtnRemoveSort_Parent.Text = "<- Remove"
        Me.uibtnRemoveSort_Parent.UseThemes = False
        '
        'uiBtnMoveDown_Parent
        '
        Me.uiBtnMoveDown_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveDown_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveDown_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveDown_Parent.Location = New System.Drawing.Point(212, 187)
        Me.uiBtnMoveDown_Parent.Name = "uiBtnMoveDown_Parent"
        Me.uiBtnMoveDown_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uiBtnMoveDown_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnMoveDown_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveDown_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uiBtnMoveDown_Parent.TabIndex = 37
        Me.uiBtnMoveDown_Parent.Text = "Move Down"
        Me.uiBtnMoveDown_Parent.UseThemes = False
        '
        'uibtnAdd_Parent
        '
        Me.uibtnAdd_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAdd_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAdd_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAdd_Parent.Location = New System.Drawing.Point(212, 100)
        Me.uibtnAdd_Parent.Name = "uibtnAdd_Parent"
        Me.uibtnAdd_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnAdd_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAdd_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAdd_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.uibtnAdd_Parent.TabIndex = 34
        Me.uibtnAdd_Parent.Text = "Add -->"
        Me.uibtnAdd_Parent.UseThemes = False
        '
        'uiBtnMoveUp_Parent
        '
        Me.uiBtnMoveUp_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveUp_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveUp_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveUp_Parent.Location = New System.Drawing.Point(212, 162)
        Me.uiBtnMoveUp_Parent.Name = "uiBtnMoveUp_Parent"
        Me.uiBtnMoveUp_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uiBtnMoveUp_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnMoveUp_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveUp_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uiBtnMoveUp_Parent.TabIndex = 36
        Me.uiBtnMoveUp_Parent.Text = "Move Up"
        Me.uiBtnMoveUp_Parent.UseThemes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(30, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(266, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Select the fields for the master"
        '
        'uibtnRemove_Parent
        '
        Me.uibtnRemove_Parent.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemove_Parent.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemove_Parent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemove_Parent.Location = New System.Drawing.Point(212, 125)
        Me.uibtnRemove_Parent.Name = "uibtnRemove_Parent"
        Me.uibtnRemove_Parent.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.uibtnRemove_Parent.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemove_Parent.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemove_Parent.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.Navy
        Me.uibtnRemove_Parent.TabIndex = 35
        Me.uibtnRemove_Parent.Text = "<- Remove"
        Me.uibtnRemove_Parent.UseThemes = False
        '
        'wizWelcome
        '
        Me.wizWelcome.Controls.Add(Me.Label11)
        Me.wizWelcome.Controls.Add(Me.Label8)
        Me.wizWelcome.Controls.Add(Me.Label9)
        Me.wizWelcome.Controls.Add(Me.Label10)
        Me.wizWelcome.Controls.Add(Me.Label7)
        Me.wizWelcome.Controls.Add(Me.Label6)
        Me.wizWelcome.Controls.Add(Me.Label5)
        Me.wizWelcome.Controls.Add(Me.Label4)
        Me.wizWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizWelcome.Location = New System.Drawing.Point(0, 0)
        Me.wizWelcome.Name = "wizWelcome"
        Me.wizWelcome.Size = New System.Drawing.Size(527, 501)
        Me.wizWelcome.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(30, 380)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(137, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Click Next to continue."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(59, 303)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(215, 16)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "- Specify the formatting of the report"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(59, 281)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(229, 16)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "- Specify the basic layout of the report"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(59, 259)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(274, 16)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "- Choose the type of report you want to create"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(59, 237)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(326, 16)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "- Designer a Query to execute against the data source"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(59, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(295, 16)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "- Select a data source from which to retrieve data"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(423, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "This Report Wizard helps you create a report. With this wizard you can:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(30, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(325, 18)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Welcome to the Impact Report Wizard"
        '
        'wizChild3
        '
        Me.wizChild3.Controls.Add(Me.lblPreview4)
        Me.wizChild3.Controls.Add(Me.cboParentFilter3)
        Me.wizChild3.Controls.Add(Me.Label41)
        Me.wizChild3.Controls.Add(Me.lbSelectedChild3FieldsGrouping)
        Me.wizChild3.Controls.Add(Me.lbAvailChild3FieldsGrouping)
        Me.wizChild3.Controls.Add(Me.lbSelectedChild3FieldsSorting)
        Me.wizChild3.Controls.Add(Me.lbAvailChild3FieldsSorting)
        Me.wizChild3.Controls.Add(Me.lbSelectedChild3Fields)
        Me.wizChild3.Controls.Add(Me.lbAvailChild3Fields)
        Me.wizChild3.Controls.Add(Me.uibtnAddGroup_child3)
        Me.wizChild3.Controls.Add(Me.Label20)
        Me.wizChild3.Controls.Add(Me.uibtnRemoveGroup_child3)
        Me.wizChild3.Controls.Add(Me.uibtnAddSort_child3)
        Me.wizChild3.Controls.Add(Me.Label21)
        Me.wizChild3.Controls.Add(Me.uibtnRemoveSort_child3)
        Me.wizChild3.Controls.Add(Me.uibtnMoveDown_child3)
        Me.wizChild3.Controls.Add(Me.uibtnAdd_child3)
        Me.wizChild3.Controls.Add(Me.uibtnMoveUp_child3)
        Me.wizChild3.Controls.Add(Me.Label22)
        Me.wizChild3.Controls.Add(Me.uibtnRemove_child3)
        Me.wizChild3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizChild3.Location = New System.Drawing.Point(0, 0)
        Me.wizChild3.Name = "wizChild3"
        Me.wizChild3.Size = New System.Drawing.Size(527, 501)
        Me.wizChild3.TabIndex = 45
        '
        'lblPreview4
        '
        Me.lblPreview4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPreview4.Location = New System.Drawing.Point(30, 30)
        Me.lblPreview4.Name = "lblPreview4"
        Me.lblPreview4.Size = New System.Drawing.Size(433, 33)
        Me.lblPreview4.TabIndex = 49
        Me.lblPreview4.Text = "lblPreview4"
        '
        'cboParentFilter3
        '
        Me.cboParentFilter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentFilter3.FormattingEnabled = True
        Me.cboParentFilter3.Items.AddRange(New Object() {"All Parents", "Parents with children", "Parents with out children"})
        Me.cboParentFilter3.Location = New System.Drawing.Point(260, 450)
        Me.cboParentFilter3.Name = "cboParentFilter3"
        Me.cboParentFilter3.Size = New System.Drawing.Size(246, 23)
        Me.cboParentFilter3.TabIndex = 68
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label41.Location = New System.Drawing.Point(30, 450)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(217, 18)
        Me.Label41.TabIndex = 67
        Me.Label41.Text = "Displaying parent records"
        '
        'lbSelectedChild3FieldsGrouping
        '
        Me.lbSelectedChild3FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild3FieldsGrouping.FormattingEnabled = True
        Me.lbSelectedChild3FieldsGrouping.ItemHeight = 15
        Me.lbSelectedChild3FieldsGrouping.Location = New System.Drawing.Point(305, 374)
        Me.lbSelectedChild3FieldsGrouping.Name = "lbSelectedChild3FieldsGrouping"
        Me.lbSelectedChild3FieldsGrouping.Size = New System.Drawing.Size(201, 47)
        Me.lbSelectedChild3FieldsGrouping.TabIndex = 66
        '
        'lbAvailChild3FieldsGrouping
        '
        Me.lbAvailChild3FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild3FieldsGrouping.FormattingEnabled = True
        Me.lbAvailChild3FieldsGrouping.ItemHeight = 15
        Me.lbAvailChild3FieldsGrouping.Location = New System.Drawing.Point(30, 374)
        Me.lbAvailChild3FieldsGrouping.Name = "lbAvailChild3FieldsGrouping"
        Me.lbAvailChild3FieldsGrouping.Size = New System.Drawing.Size(165, 47)
        Me.lbAvailChild3FieldsGrouping.TabIndex = 65
        '
        'lbSelectedChild3FieldsSorting
        '
        Me.lbSelectedChild3FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild3FieldsSorting.FormattingEnabled = True
        Me.lbSelectedChild3FieldsSorting.ItemHeight = 15
        Me.lbSelectedChild3FieldsSorting.Location = New System.Drawing.Point(305, 269)
        Me.lbSelectedChild3FieldsSorting.Name = "lbSelectedChild3FieldsSorting"
        Me.lbSelectedChild3FieldsSorting.Size = New System.Drawing.Size(201, 62)
        Me.lbSelectedChild3FieldsSorting.TabIndex = 64
        '
        'lbAvailChild3FieldsSorting
        '
        Me.lbAvailChild3FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild3FieldsSorting.FormattingEnabled = True
        Me.lbAvailChild3FieldsSorting.ItemHeight = 15
        Me.lbAvailChild3FieldsSorting.Location = New System.Drawing.Point(30, 269)
        Me.lbAvailChild3FieldsSorting.Name = "lbAvailChild3FieldsSorting"
        Me.lbAvailChild3FieldsSorting.Size = New System.Drawing.Size(165, 62)
        Me.lbAvailChild3FieldsSorting.TabIndex = 63
        '
        'lbSelectedChild3Fields
        '
        Me.lbSelectedChild3Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild3Fields.FormattingEnabled = True
        Me.lbSelectedChild3Fields.ItemHeight = 15
        Me.lbSelectedChild3Fields.Location = New System.Drawing.Point(305, 100)
        Me.lbSelectedChild3Fields.Name = "lbSelectedChild3Fields"
        Me.lbSelectedChild3Fields.Size = New System.Drawing.Size(201, 122)
        Me.lbSelectedChild3Fields.TabIndex = 62
        '
        'lbAvailChild3Fields
        '
        Me.lbAvailChild3Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild3Fields.FormattingEnabled = True
        Me.lbAvailChild3Fields.ItemHeight = 15
        Me.lbAvailChild3Fields.Location = New System.Drawing.Point(30, 100)
        Me.lbAvailChild3Fields.Name = "lbAvailChild3Fields"
        Me.lbAvailChild3Fields.Size = New System.Drawing.Size(165, 122)
        Me.lbAvailChild3Fields.TabIndex = 61
        '
        'uibtnAddGroup_child3
        '
        Me.uibtnAddGroup_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddGroup_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddGroup_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddGroup_child3.Location = New System.Drawing.Point(212, 374)
        Me.uibtnAddGroup_child3.Name = "uibtnAddGroup_child3"
        Me.uibtnAddGroup_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddGroup_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddGroup_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddGroup_child3.TabIndex = 34
        Me.uibtnAddGroup_child3.Text = "Add -->"
        Me.uibtnAddGroup_child3.UseThemes = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label20.Location = New System.Drawing.Point(30, 350)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(293, 18)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Select the grouping for the Details"
        '
        'uibtnRemoveGroup_child3
        '
        Me.uibtnRemoveGroup_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveGroup_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveGroup_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveGroup_child3.Location = New System.Drawing.Point(212, 399)
        Me.uibtnRemoveGroup_child3.Name = "uibtnRemoveGroup_child3"
        Me.uibtnRemoveGroup_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveGroup_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveGroup_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveGroup_child3.TabIndex = 35
        Me.uibtnRemoveGroup_child3.Text = "<- Remove"
        Me.uibtnRemoveGroup_child3.UseThemes = False
        '
        'uibtnAddSort_child3
        '
        Me.uibtnAddSort_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddSort_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddSort_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddSort_child3.Location = New System.Drawing.Point(212, 269)
        Me.uibtnAddSort_child3.Name = "uibtnAddSort_child3"
        Me.uibtnAddSort_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddSort_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddSort_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddSort_child3.TabIndex = 34
        Me.uibtnAddSort_child3.Text = "Add -->"
        Me.uibtnAddSort_child3.UseThemes = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label21.Location = New System.Drawing.Point(30, 245)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(302, 18)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Select the sort order for the Details"
        '
        'uibtnRemoveSort_child3
        '
        Me.uibtnRemoveSort_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveSort_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveSort_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveSort_child3.Location = New System.Drawing.Point(212, 294)
        Me.uibtnRemoveSort_child3.Name = "uibtnRemoveSort_child3"
        Me.uibtnRemoveSort_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveSort_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveSort_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveSort_child3.TabIndex = 35
        Me.uibtnRemoveSort_child3.Text = "<- Remove"
        Me.uibtnRemoveSort_child3.UseThemes = False
        '
        'uibtnMoveDown_child3
        '
        Me.uibtnMoveDown_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveDown_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveDown_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveDown_child3.Location = New System.Drawing.Point(212, 187)
        Me.uibtnMoveDown_child3.Name = "uibtnMoveDown_child3"
        Me.uibtnMoveDown_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveDown_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveDown_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveDown_child3.TabIndex = 37
        Me.uibtnMoveDown_child3.Text = "Move Down"
        Me.uibtnMoveDown_child3.UseThemes = False
        '
        'uibtnAdd_child3
        '
        Me.uibtnAdd_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAdd_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAdd_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAdd_child3.Location = New System.Drawing.Point(212, 100)
        Me.uibtnAdd_child3.Name = "uibtnAdd_child3"
        Me.uibtnAdd_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAdd_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAdd_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAdd_child3.TabIndex = 34
        Me.uibtnAdd_child3.Text = "Add -->"
        Me.uibtnAdd_child3.UseThemes = False
        '
        'uibtnMoveUp_child3
        '
        Me.uibtnMoveUp_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveUp_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveUp_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveUp_child3.Location = New System.Drawing.Point(212, 162)
        Me.uibtnMoveUp_child3.Name = "uibtnMoveUp_child3"
        Me.uibtnMoveUp_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveUp_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveUp_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveUp_child3.TabIndex = 36
        Me.uibtnMoveUp_child3.Text = "Move Up"
        Me.uibtnMoveUp_child3.UseThemes = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label22.Location = New System.Drawing.Point(30, 75)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(267, 18)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Select the fields for the Details"
        '
        'uibtnRemove_child3
        '
        Me.uibtnRemove_child3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemove_child3.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemove_child3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemove_child3.Location = New System.Drawing.Point(212, 125)
        Me.uibtnRemove_child3.Name = "uibtnRemove_child3"
        Me.uibtnRemove_child3.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemove_child3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemove_child3.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemove_child3.TabIndex = 35
        Me.uibtnRemove_child3.Text = "<- Remove"
        Me.uibtnRemove_child3.UseThemes = False
        '
        'wizChild2
        '
        Me.wizChild2.Controls.Add(Me.cboParentFilter2)
        Me.wizChild2.Controls.Add(Me.lblPreview3)
        Me.wizChild2.Controls.Add(Me.Label40)
        Me.wizChild2.Controls.Add(Me.lbSelectedChild2FieldsGrouping)
        Me.wizChild2.Controls.Add(Me.lbAvailChild2FieldsGrouping)
        Me.wizChild2.Controls.Add(Me.lbSelectedChild2FieldsSorting)
        Me.wizChild2.Controls.Add(Me.lbAvailChild2FieldsSorting)
        Me.wizChild2.Controls.Add(Me.lbSelectedChild2Fields)
        Me.wizChild2.Controls.Add(Me.lbAvailChild2Fields)
        Me.wizChild2.Controls.Add(Me.uibtnAddGroup_child2)
        Me.wizChild2.Controls.Add(Me.Label17)
        Me.wizChild2.Controls.Add(Me.uibtnRemoveGroup_child2)
        Me.wizChild2.Controls.Add(Me.uibtnAddSort_child2)
        Me.wizChild2.Controls.Add(Me.Label18)
        Me.wizChild2.Controls.Add(Me.uibtnRemoveSort_child2)
        Me.wizChild2.Controls.Add(Me.uibtnMoveDown_child2)
        Me.wizChild2.Controls.Add(Me.uibtnAdd_child2)
        Me.wizChild2.Controls.Add(Me.uibtnMoveUp_child2)
        Me.wizChild2.Controls.Add(Me.Label19)
        Me.wizChild2.Controls.Add(Me.uibtnRemove_child2)
        Me.wizChild2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizChild2.Location = New System.Drawing.Point(0, 0)
        Me.wizChild2.Name = "wizChild2"
        Me.wizChild2.Size = New System.Drawing.Size(527, 501)
        Me.wizChild2.TabIndex = 44
        '
        'cboParentFilter2
        '
        Me.cboParentFilter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentFilter2.FormattingEnabled = True
        Me.cboParentFilter2.Items.AddRange(New Object() {"All Parents", "Parents with children", "Parents with out children"})
        Me.cboParentFilter2.Location = New System.Drawing.Point(260, 450)
        Me.cboParentFilter2.Name = "cboParentFilter2"
        Me.cboParentFilter2.Size = New System.Drawing.Size(246, 23)
        Me.cboParentFilter2.TabIndex = 62
        '
        'lblPreview3
        '
        Me.lblPreview3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPreview3.Location = New System.Drawing.Point(30, 30)
        Me.lblPreview3.Name = "lblPreview3"
        Me.lblPreview3.Size = New System.Drawing.Size(435, 33)
        Me.lblPreview3.TabIndex = 48
        Me.lblPreview3.Text = "lblPreview3"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label40.Location = New System.Drawing.Point(30, 450)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(223, 18)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = "Displaying parent records "
        '
        'lbSelectedChild2FieldsGrouping
        '
        Me.lbSelectedChild2FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild2FieldsGrouping.FormattingEnabled = True
        Me.lbSelectedChild2FieldsGrouping.ItemHeight = 15
        Me.lbSelectedChild2FieldsGrouping.Location = New System.Drawing.Point(305, 374)
        Me.lbSelectedChild2FieldsGrouping.Name = "lbSelectedChild2FieldsGrouping"
        Me.lbSelectedChild2FieldsGrouping.Size = New System.Drawing.Size(201, 47)
        Me.lbSelectedChild2FieldsGrouping.TabIndex = 60
        '
        'lbAvailChild2FieldsGrouping
        '
        Me.lbAvailChild2FieldsGrouping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild2FieldsGrouping.FormattingEnabled = True
        Me.lbAvailChild2FieldsGrouping.ItemHeight = 15
        Me.lbAvailChild2FieldsGrouping.Location = New System.Drawing.Point(30, 374)
        Me.lbAvailChild2FieldsGrouping.Name = "lbAvailChild2FieldsGrouping"
        Me.lbAvailChild2FieldsGrouping.Size = New System.Drawing.Size(165, 47)
        Me.lbAvailChild2FieldsGrouping.TabIndex = 59
        '
        'lbSelectedChild2FieldsSorting
        '
        Me.lbSelectedChild2FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild2FieldsSorting.FormattingEnabled = True
        Me.lbSelectedChild2FieldsSorting.ItemHeight = 15
        Me.lbSelectedChild2FieldsSorting.Location = New System.Drawing.Point(305, 269)
        Me.lbSelectedChild2FieldsSorting.Name = "lbSelectedChild2FieldsSorting"
        Me.lbSelectedChild2FieldsSorting.Size = New System.Drawing.Size(201, 62)
        Me.lbSelectedChild2FieldsSorting.TabIndex = 58
        '
        'lbAvailChild2FieldsSorting
        '
        Me.lbAvailChild2FieldsSorting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild2FieldsSorting.FormattingEnabled = True
        Me.lbAvailChild2FieldsSorting.ItemHeight = 15
        Me.lbAvailChild2FieldsSorting.Location = New System.Drawing.Point(30, 269)
        Me.lbAvailChild2FieldsSorting.Name = "lbAvailChild2FieldsSorting"
        Me.lbAvailChild2FieldsSorting.Size = New System.Drawing.Size(165, 62)
        Me.lbAvailChild2FieldsSorting.TabIndex = 57
        '
        'lbSelectedChild2Fields
        '
        Me.lbSelectedChild2Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelectedChild2Fields.FormattingEnabled = True
        Me.lbSelectedChild2Fields.ItemHeight = 15
        Me.lbSelectedChild2Fields.Location = New System.Drawing.Point(305, 100)
        Me.lbSelectedChild2Fields.Name = "lbSelectedChild2Fields"
        Me.lbSelectedChild2Fields.Size = New System.Drawing.Size(201, 122)
        Me.lbSelectedChild2Fields.TabIndex = 56
        '
        'lbAvailChild2Fields
        '
        Me.lbAvailChild2Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvailChild2Fields.FormattingEnabled = True
        Me.lbAvailChild2Fields.ItemHeight = 15
        Me.lbAvailChild2Fields.Location = New System.Drawing.Point(30, 100)
        Me.lbAvailChild2Fields.Name = "lbAvailChild2Fields"
        Me.lbAvailChild2Fields.Size = New System.Drawing.Size(165, 122)
        Me.lbAvailChild2Fields.TabIndex = 55
        '
        'uibtnAddGroup_child2
        '
        Me.uibtnAddGroup_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddGroup_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddGroup_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddGroup_child2.Location = New System.Drawing.Point(212, 374)
        Me.uibtnAddGroup_child2.Name = "uibtnAddGroup_child2"
        Me.uibtnAddGroup_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddGroup_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddGroup_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddGroup_child2.TabIndex = 34
        Me.uibtnAddGroup_child2.Text = "Add -->"
        Me.uibtnAddGroup_child2.UseThemes = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label17.Location = New System.Drawing.Point(30, 350)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(293, 18)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Select the grouping for the Details"
        '
        'uibtnRemoveGroup_child2
        '
        Me.uibtnRemoveGroup_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveGroup_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveGroup_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveGroup_child2.Location = New System.Drawing.Point(212, 399)
        Me.uibtnRemoveGroup_child2.Name = "uibtnRemoveGroup_child2"
        Me.uibtnRemoveGroup_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveGroup_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveGroup_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveGroup_child2.TabIndex = 35
        Me.uibtnRemoveGroup_child2.Text = "<- Remove"
        Me.uibtnRemoveGroup_child2.UseThemes = False
        '
        'uibtnAddSort_child2
        '
        Me.uibtnAddSort_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAddSort_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAddSort_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAddSort_child2.Location = New System.Drawing.Point(212, 269)
        Me.uibtnAddSort_child2.Name = "uibtnAddSort_child2"
        Me.uibtnAddSort_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAddSort_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAddSort_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAddSort_child2.TabIndex = 34
        Me.uibtnAddSort_child2.Text = "Add -->"
        Me.uibtnAddSort_child2.UseThemes = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label18.Location = New System.Drawing.Point(30, 245)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(302, 18)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "Select the sort order for the Details"
        '
        'uibtnRemoveSort_child2
        '
        Me.uibtnRemoveSort_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemoveSort_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemoveSort_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemoveSort_child2.Location = New System.Drawing.Point(212, 294)
        Me.uibtnRemoveSort_child2.Name = "uibtnRemoveSort_child2"
        Me.uibtnRemoveSort_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemoveSort_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemoveSort_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemoveSort_child2.TabIndex = 35
        Me.uibtnRemoveSort_child2.Text = "<- Remove"
        Me.uibtnRemoveSort_child2.UseThemes = False
        '
        'uibtnMoveDown_child2
        '
        Me.uibtnMoveDown_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveDown_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveDown_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveDown_child2.Location = New System.Drawing.Point(212, 187)
        Me.uibtnMoveDown_child2.Name = "uibtnMoveDown_child2"
        Me.uibtnMoveDown_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveDown_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveDown_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveDown_child2.TabIndex = 37
        Me.uibtnMoveDown_child2.Text = "Move Down"
        Me.uibtnMoveDown_child2.UseThemes = False
        '
        'uibtnAdd_child2
        '
        Me.uibtnAdd_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnAdd_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnAdd_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnAdd_child2.Location = New System.Drawing.Point(212, 100)
        Me.uibtnAdd_child2.Name = "uibtnAdd_child2"
        Me.uibtnAdd_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnAdd_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnAdd_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnAdd_child2.TabIndex = 34
        Me.uibtnAdd_child2.Text = "Add -->"
        Me.uibtnAdd_child2.UseThemes = False
        '
        'uibtnMoveUp_child2
        '
        Me.uibtnMoveUp_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnMoveUp_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnMoveUp_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnMoveUp_child2.Location = New System.Drawing.Point(212, 162)
        Me.uibtnMoveUp_child2.Name = "uibtnMoveUp_child2"
        Me.uibtnMoveUp_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnMoveUp_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnMoveUp_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnMoveUp_child2.TabIndex = 36
        Me.uibtnMoveUp_child2.Text = "Move Up"
        Me.uibtnMoveUp_child2.UseThemes = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label19.Location = New System.Drawing.Point(30, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(267, 18)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Select the fields for the Details"
        '
        'uibtnRemove_child2
        '
        Me.uibtnRemove_child2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnRemove_child2.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnRemove_child2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnRemove_child2.Location = New System.Drawing.Point(212, 125)
        Me.uibtnRemove_child2.Name = "uibtnRemove_child2"
        Me.uibtnRemove_child2.Size = New System.Drawing.Size(75, 26)
        Me.uibtnRemove_child2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnRemove_child2.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnRemove_child2.TabIndex = 35
        Me.uibtnRemove_child2.Text = "<- Remove"
        Me.uibtnRemove_child2.UseThemes = False
        '
        'wizFinished
        '
        Me.wizFinished.Controls.Add(Me.picCheckedFlag)
        Me.wizFinished.Controls.Add(Me.Label23)
        Me.wizFinished.Controls.Add(Me.Label29)
        Me.wizFinished.Controls.Add(Me.Label30)
        Me.wizFinished.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizFinished.Location = New System.Drawing.Point(0, 0)
        Me.wizFinished.Name = "wizFinished"
        Me.wizFinished.Size = New System.Drawing.Size(527, 501)
        Me.wizFinished.TabIndex = 35
        '
        'picCheckedFlag
        '
        Me.picCheckedFlag.Enabled = False
        Me.picCheckedFlag.Image = CType(resources.GetObject("picCheckedFlag.Image"), System.Drawing.Image)
        Me.picCheckedFlag.Location = New System.Drawing.Point(380, 419)
        Me.picCheckedFlag.Name = "picCheckedFlag"
        Me.picCheckedFlag.Size = New System.Drawing.Size(73, 72)
        Me.picCheckedFlag.TabIndex = 45
        Me.picCheckedFlag.TabStop = False
        Me.picCheckedFlag.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(27, 380)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(197, 16)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "Click Finish to create your report"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(22, 180)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(440, 70)
        Me.Label29.TabIndex = 28
        Me.Label29.Text = "Your report is ready!. Please click the Finish button to create your report. The " & _
            "report will open in the report designer so you can perform more modifications. "
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label30.Location = New System.Drawing.Point(30, 30)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(196, 18)
        Me.Label30.TabIndex = 27
        Me.Label30.Text = "Report Wizard finished"
        '
        'panelLeftSidePreview
        '
        Me.panelLeftSidePreview.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panelLeftSidePreview.Controls.Add(Me.picWizard)
        Me.panelLeftSidePreview.Controls.Add(Me.lblReportType)
        Me.panelLeftSidePreview.Controls.Add(Me.picPreview)
        Me.panelLeftSidePreview.Controls.Add(Me.lblPreview)
        Me.panelLeftSidePreview.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelLeftSidePreview.Location = New System.Drawing.Point(0, 0)
        Me.panelLeftSidePreview.Name = "panelLeftSidePreview"
        Me.panelLeftSidePreview.Size = New System.Drawing.Size(161, 501)
        Me.panelLeftSidePreview.TabIndex = 44
        '
        'picWizard
        '
        Me.picWizard.Enabled = False
        Me.picWizard.Image = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportWizardLarge, System.Drawing.Image)
        Me.picWizard.Location = New System.Drawing.Point(15, 15)
        Me.picWizard.Name = "picWizard"
        Me.picWizard.Size = New System.Drawing.Size(54, 54)
        Me.picWizard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picWizard.TabIndex = 45
        Me.picWizard.TabStop = False
        Me.picWizard.Visible = False
        '
        'lblReportType
        '
        Me.lblReportType.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportType.Location = New System.Drawing.Point(4, 165)
        Me.lblReportType.Name = "lblReportType"
        Me.lblReportType.Size = New System.Drawing.Size(153, 29)
        Me.lblReportType.TabIndex = 44
        Me.lblReportType.Text = "lblReportStyle"
        Me.lblReportType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReportType.Visible = False
        '
        'picPreview
        '
        Me.picPreview.Enabled = False
        Me.picPreview.Image = CType(resources.GetObject("picPreview.Image"), System.Drawing.Image)
        Me.picPreview.Location = New System.Drawing.Point(4, 10)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(160, 145)
        Me.picPreview.TabIndex = 24
        Me.picPreview.TabStop = False
        Me.picPreview.Visible = False
        '
        'imgReport
        '
        Me.imgReport.ImageStream = CType(resources.GetObject("imgReport.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgReport.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgReport.Images.SetKeyName(0, "Cascade_0_Child.bmp")
        Me.imgReport.Images.SetKeyName(1, "Cascade_0_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(2, "Cascade_1_Child.bmp")
        Me.imgReport.Images.SetKeyName(3, "Cascade_1_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(4, "Cascade_1_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(5, "Cascade_2_Child.bmp")
        Me.imgReport.Images.SetKeyName(6, "Cascade_2_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(7, "Cascade_2_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(8, "Cascade_2_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(9, "Cascade_3_Child.bmp")
        Me.imgReport.Images.SetKeyName(10, "Cascade_3_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(11, "Cascade_3_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(12, "Cascade_3_Child_Child3.bmp")
        Me.imgReport.Images.SetKeyName(13, "Cascade_3_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(14, "Compressed_0_Child.bmp")
        Me.imgReport.Images.SetKeyName(15, "Compressed_0_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(16, "Compressed_1_Child.bmp")
        Me.imgReport.Images.SetKeyName(17, "Compressed_1_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(18, "Compressed_1_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(19, "Compressed_2_Child.bmp")
        Me.imgReport.Images.SetKeyName(20, "Compressed_2_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(21, "Compressed_2_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(22, "Compressed_2_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(23, "Compressed_3_Child.bmp")
        Me.imgReport.Images.SetKeyName(24, "Compressed_3_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(25, "Compressed_3_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(26, "Compressed_3_Child_Child3.bmp")
        Me.imgReport.Images.SetKeyName(27, "Compressed_3_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(28, "Grouped_0_Child.bmp")
        Me.imgReport.Images.SetKeyName(29, "Grouped_0_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(30, "Grouped_1_Child.bmp")
        Me.imgReport.Images.SetKeyName(31, "Grouped_1_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(32, "Grouped_1_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(33, "Grouped_2_Child.bmp")
        Me.imgReport.Images.SetKeyName(34, "Grouped_2_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(35, "Grouped_2_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(36, "Grouped_2_Child_Master.bmp")
        Me.imgReport.Images.SetKeyName(37, "Grouped_3_Child.bmp")
        Me.imgReport.Images.SetKeyName(38, "Grouped_3_Child_Child1.bmp")
        Me.imgReport.Images.SetKeyName(39, "Grouped_3_Child_Child2.bmp")
        Me.imgReport.Images.SetKeyName(40, "Grouped_3_Child_Child3.bmp")
        Me.imgReport.Images.SetKeyName(41, "Grouped_3_Child_Master.bmp")
        '
        'PanelWizard
        '
        Me.PanelWizard.BackColor = System.Drawing.Color.White
        Me.PanelWizard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelWizard.Controls.Add(Me.Panel1)
        Me.PanelWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWizard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelWizard.Location = New System.Drawing.Point(0, 0)
        Me.PanelWizard.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelWizard.Name = "PanelWizard"
        Me.PanelWizard.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.PanelWizard.Size = New System.Drawing.Size(692, 551)
        Me.PanelWizard.TabIndex = 181
        '
        'ImageListReportTypes
        '
        Me.ImageListReportTypes.ImageStream = CType(resources.GetObject("ImageListReportTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListReportTypes.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListReportTypes.Images.SetKeyName(0, "Report_Create_Orange.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(1, "Report_Create_Red.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(2, "Report_Create_LitePurple.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(3, "Report_Create_Lightblue.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(4, "Report_Create_blue.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(5, "Report_Create_PaleBlue.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(6, "Report_Create_Purple.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(7, "Report_Create_LightGreen.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(8, "Report_Create_Green.jpg")
        Me.ImageListReportTypes.Images.SetKeyName(9, "Report_Create_yellow.jpg")
        '
        'chkApplyOddEvenStyle
        '
        Me.chkApplyOddEvenStyle.AutoSize = True
        Me.chkApplyOddEvenStyle.Checked = True
        Me.chkApplyOddEvenStyle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyOddEvenStyle.Location = New System.Drawing.Point(259, 205)
        Me.chkApplyOddEvenStyle.Name = "chkApplyOddEvenStyle"
        Me.chkApplyOddEvenStyle.Size = New System.Drawing.Size(146, 19)
        Me.chkApplyOddEvenStyle.TabIndex = 58
        Me.chkApplyOddEvenStyle.Text = "Apply Odd Even Styles"
        Me.chkApplyOddEvenStyle.UseVisualStyleBackColor = True
        '
        'cboSecurity
        '
        Me.cboSecurity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurity.FormattingEnabled = True
        Me.cboSecurity.Location = New System.Drawing.Point(134, 361)
        Me.cboSecurity.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurity.Name = "cboSecurity"
        Me.cboSecurity.Size = New System.Drawing.Size(259, 23)
        Me.cboSecurity.TabIndex = 4
        '
        'frmWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 551)
        Me.Controls.Add(Me.PanelWizard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impact Report Wizard"
        Me.panelBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.panelFill.ResumeLayout(False)
        Me.wizReportData.ResumeLayout(False)
        Me.wizReportData.PerformLayout()
        CType(Me.GridExReportTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelReportDataOptions.ResumeLayout(False)
        Me.pnlChildren.ResumeLayout(False)
        Me.pnlChildren.PerformLayout()
        Me.pnlMultiColumn.ResumeLayout(False)
        Me.pnlMultiColumn.PerformLayout()
        CType(Me.numMultiColumnWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMultiColumnSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMultiColumnCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizChild1.ResumeLayout(False)
        Me.wizChild1.PerformLayout()
        Me.wizlAttributes.ResumeLayout(False)
        Me.wizlAttributes.PerformLayout()
        Me.panelOrientation.ResumeLayout(False)
        Me.panelOrientation.PerformLayout()
        Me.wizMaster.ResumeLayout(False)
        Me.wizMaster.PerformLayout()
        Me.wizWelcome.ResumeLayout(False)
        Me.wizWelcome.PerformLayout()
        Me.wizChild3.ResumeLayout(False)
        Me.wizChild3.PerformLayout()
        Me.wizChild2.ResumeLayout(False)
        Me.wizChild2.PerformLayout()
        Me.wizFinished.ResumeLayout(False)
        Me.wizFinished.PerformLayout()
        CType(Me.picCheckedFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLeftSidePreview.ResumeLayout(False)
        CType(Me.picWizard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelWizard.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
