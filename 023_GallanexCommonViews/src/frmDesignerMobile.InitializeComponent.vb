' The designer half of frmDesignerMobile, written in its plainest form: no folder holds its
' InitializeComponent. Every control its files declare is created, named and placed on its tab
' (a flow of group boxes, as frmDesigner's); image lists hold blank placeholder images.
Partial Class frmDesignerMobile

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GridEX_Conditions = New Janus.Windows.GridEX.GridEX()
        Me.uiBtnAddColor = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnRemoveColor = New Janus.Windows.EditControls.UIButton()
        Me.cldStyle = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.pnlStyleFontAndColor = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleKeyboard = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleMathPosition = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleStyle = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleColumns = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleSCrolBars = New DevExpress.XtraEditors.GroupControl()
        Me.pnlStyleGridLines = New DevExpress.XtraEditors.GroupControl()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabColumns = New DevExpress.XtraTab.XtraTabPage()
        Me.TabColorRules = New DevExpress.XtraTab.XtraTabPage()
        Me.TabStyle = New DevExpress.XtraTab.XtraTabPage()
        Me.TabChart = New DevExpress.XtraTab.XtraTabPage()
        Me.TabPivotTable = New DevExpress.XtraTab.XtraTabPage()
        Me.TabDataEntry = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlListVirtualMode = New DevExpress.XtraEditors.GroupControl()
        Me.pnlColumnOptions = New DevExpress.XtraEditors.GroupControl()
        Me.pnlChartOptions = New DevExpress.XtraEditors.GroupControl()
        Me.pnlPivotOptions = New DevExpress.XtraEditors.GroupControl()
        Me.grpDataEntryFields = New DevExpress.XtraEditors.GroupControl()
        Me.grpDataEntryForms = New DevExpress.XtraEditors.GroupControl()
        Me.lstColumnSets = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.imgListBoxes = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnDuplicateColor = New Janus.Windows.EditControls.UIButton()
        Me.lstBoxDataDLYFiles = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.GridEX_Fields = New Janus.Windows.GridEX.GridEX()
        Me.uiBtnRemoveFields = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddFields = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnSecurityFields = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnEditFields = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnSetDefaultForms = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnDuplicateForms = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnEditForms = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddForms = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemoveForms = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnDuplicateColumnSet = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnNewColumnSet = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnDeleteColumnSet = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRefreshColumnSet = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnMoveDown = New System.Windows.Forms.Button()
        Me.uiBtnMoveUp = New System.Windows.Forms.Button()
        Me.cmbConditionBooleanColor = New System.Windows.Forms.ComboBox()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.cmbFieldsColor = New System.Windows.Forms.ComboBox()
        Me.chkShowFilterRow = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLockFilterPanels = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChartShowCaption = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPivotShowCaption = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlChartLayouts = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnDuplicateCharts = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnEditCharts = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddCharts = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemoveCharts = New DevExpress.XtraEditors.DropDownButton()
        Me.lstBoxDataChartFiles = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ChartControl1 = New DevExpress.XtraCharts.ChartControl()
        Me.pnlChartControl = New DevExpress.XtraEditors.PanelControl()
        Me.pnlPivotControl = New DevExpress.XtraEditors.PanelControl()
        Me.PivotControl1 = New DevExpress.XtraPivotGrid.PivotGridControl()
        Me.pnlPivotLayouts = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnDuplicatePivots = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnEditPivots = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddPivots = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemovePivots = New DevExpress.XtraEditors.DropDownButton()
        Me.lstBoxDataPivotFiles = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.uiBtnAdvanced = New Janus.Windows.EditControls.UIButton()
        Me.lbVisible = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.lbAvail = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.chkChartShowToolbar = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPivotShowToolbar = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnEditColumn = New DevExpress.XtraEditors.DropDownButton()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.uiBtnTotalColumn = New DevExpress.XtraEditors.DropDownButton()
        Me.chkShowActivittyColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowChildTree = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTaskListShowUserData = New DevExpress.XtraEditors.CheckEdit()
        Me.cboVirtualMode = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkShowOutlookTasks = New DevExpress.XtraEditors.CheckEdit()
        Me.chkParentColumnsGrey = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnDataMoreOptions = New DevExpress.XtraEditors.DropDownButton()
        Me.UiChkShowPreviewPanel = New DevExpress.XtraEditors.CheckEdit()
        Me.cboFieldPreviewPanel = New System.Windows.Forms.ComboBox()
        Me.chkParentColumnsItalic = New DevExpress.XtraEditors.CheckEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkRefreshOnNavigate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAutoFilterPanels = New DevExpress.XtraEditors.CheckEdit()
        Me.chkStickyFilters = New DevExpress.XtraEditors.CheckEdit()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.IButton1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.DropDownButton1 = New DevExpress.XtraEditors.DropDownButton()
        Me.GuageControl1 = New DevExpress.XtraGauges.Win.GaugeControl()
        Me.uiBtnAdd = New System.Windows.Forms.Button()
        Me.uiBtnRemove = New System.Windows.Forms.Button()
        Me.lblInvisibletotargetfocus = New System.Windows.Forms.Label()
        Me.cboTotalRowPosition = New System.Windows.Forms.ComboBox()
        Me.chkTotalRow = New DevExpress.XtraEditors.CheckEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UiChkShowParentHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlternatingRows = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHyperLinkEditMode = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkShowChildHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkRepeatParentHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowCompleted = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGridEx = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowPrivate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllowRemoveColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton()
        Me.btnGridBaseFont = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboGridlines = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.cboGridlineStyle = New System.Windows.Forms.ComboBox()
        Me.Gridlines = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEnterKey = New System.Windows.Forms.ComboBox()
        Me.cboAutoSize = New System.Windows.Forms.ComboBox()
        Me.cboScrollBars = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkShowChart = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowPivot = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlSelectors = New System.Windows.Forms.Panel()
        Me.chkShowContactColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGroupColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.UiCboDisplayParent = New Janus.Windows.EditControls.UIComboBox()
        Me.chkShowParentTableColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowCompanyColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowOpportunityColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.chkShowOneRowPerRecord = New DevExpress.XtraEditors.CheckEdit()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.uiBtnMoreOptionsColor = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lblTextColorColor = New System.Windows.Forms.Label()
        Me.cmbFieldsSelectColor = New System.Windows.Forms.ComboBox()
        Me.chkColumnsAllColor = New DevExpress.XtraEditors.CheckEdit()
        Me.lblBkgColor1Color = New System.Windows.Forms.Label()
        Me.btnRowsFontColor = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lblBkgColor2Color = New System.Windows.Forms.Label()
        Me.lblRowsFontColor = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnBkgColor1Color = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cmbItemBkgStyleColor = New System.Windows.Forms.ComboBox()
        Me.btnTextColorColor = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.LabelStyle = New System.Windows.Forms.Label()
        Me.LabelGradient = New System.Windows.Forms.Label()
        Me.cmbAppearence = New System.Windows.Forms.ComboBox()
        Me.btnBkgColor2Color = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtValue2Color = New System.Windows.Forms.TextBox()
        Me.txtDateToColor = New System.Windows.Forms.TextBox()
        Me.radValue = New System.Windows.Forms.RadioButton()
        Me.radDateRangeColor = New System.Windows.Forms.RadioButton()
        Me.lblCondition = New System.Windows.Forms.Label()
        Me.txtValue1Color = New System.Windows.Forms.TextBox()
        Me.lblFuture = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtNameColor = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Dim flow_GroupControl1 As New System.Windows.Forms.FlowLayoutPanel()
        flow_GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        flow_GroupControl1.AutoScroll = True
        Me.GroupControl1.Controls.Add(flow_GroupControl1)
        Dim flow_TabChart As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabChart.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabChart.AutoScroll = True
        Me.TabChart.Controls.Add(flow_TabChart)
        Dim flow_TabColorRules As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabColorRules.AutoScroll = True
        Me.TabColorRules.Controls.Add(flow_TabColorRules)
        Dim flow_TabColumns As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabColumns.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabColumns.AutoScroll = True
        Me.TabColumns.Controls.Add(flow_TabColumns)
        Dim flow_TabDataEntry As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabDataEntry.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabDataEntry.AutoScroll = True
        Me.TabDataEntry.Controls.Add(flow_TabDataEntry)
        Dim flow_TabPivotTable As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabPivotTable.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabPivotTable.AutoScroll = True
        Me.TabPivotTable.Controls.Add(flow_TabPivotTable)
        Dim flow_TabStyle As New System.Windows.Forms.FlowLayoutPanel()
        flow_TabStyle.Dock = System.Windows.Forms.DockStyle.Fill
        flow_TabStyle.AutoScroll = True
        Me.TabStyle.Controls.Add(flow_TabStyle)
        Dim flow_pnlChartLayouts As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlChartLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlChartLayouts.AutoScroll = True
        Me.pnlChartLayouts.Controls.Add(flow_pnlChartLayouts)
        Dim flow_pnlChartOptions As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlChartOptions.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlChartOptions.AutoScroll = True
        Me.pnlChartOptions.Controls.Add(flow_pnlChartOptions)
        Dim flow_pnlColumnOptions As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlColumnOptions.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlColumnOptions.AutoScroll = True
        Me.pnlColumnOptions.Controls.Add(flow_pnlColumnOptions)
        Dim flow_pnlListVirtualMode As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlListVirtualMode.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlListVirtualMode.AutoScroll = True
        Me.pnlListVirtualMode.Controls.Add(flow_pnlListVirtualMode)
        Dim flow_pnlPivotLayouts As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlPivotLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlPivotLayouts.AutoScroll = True
        Me.pnlPivotLayouts.Controls.Add(flow_pnlPivotLayouts)
        Dim flow_pnlPivotOptions As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlPivotOptions.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlPivotOptions.AutoScroll = True
        Me.pnlPivotOptions.Controls.Add(flow_pnlPivotOptions)
        Dim flow_pnlSelectors As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlSelectors.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlSelectors.AutoScroll = True
        Me.pnlSelectors.Controls.Add(flow_pnlSelectors)
        Dim flow_pnlStyleColumns As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleColumns.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleColumns.AutoScroll = True
        Me.pnlStyleColumns.Controls.Add(flow_pnlStyleColumns)
        Dim flow_pnlStyleFontAndColor As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleFontAndColor.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleFontAndColor.AutoScroll = True
        Me.pnlStyleFontAndColor.Controls.Add(flow_pnlStyleFontAndColor)
        Dim flow_pnlStyleGridLines As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleGridLines.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleGridLines.AutoScroll = True
        Me.pnlStyleGridLines.Controls.Add(flow_pnlStyleGridLines)
        Dim flow_pnlStyleKeyboard As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleKeyboard.AutoScroll = True
        Me.pnlStyleKeyboard.Controls.Add(flow_pnlStyleKeyboard)
        Dim flow_pnlStyleMathPosition As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleMathPosition.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleMathPosition.AutoScroll = True
        Me.pnlStyleMathPosition.Controls.Add(flow_pnlStyleMathPosition)
        Dim flow_pnlStyleSCrolBars As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleSCrolBars.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleSCrolBars.AutoScroll = True
        Me.pnlStyleSCrolBars.Controls.Add(flow_pnlStyleSCrolBars)
        Dim flow_pnlStyleStyle As New System.Windows.Forms.FlowLayoutPanel()
        flow_pnlStyleStyle.Dock = System.Windows.Forms.DockStyle.Fill
        flow_pnlStyleStyle.AutoScroll = True
        Me.pnlStyleStyle.Controls.Add(flow_pnlStyleStyle)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(200, 260)
        Me.chkChartShowToolbar.Name = "chkChartShowToolbar"
        Me.chkChartShowToolbar.Text = "Chart Show Toolbar"
        Me.chkChartShowToolbar.AutoSize = True
        Me.chkPivotShowToolbar.Name = "chkPivotShowToolbar"
        Me.chkPivotShowToolbar.Text = "Pivot Show Toolbar"
        Me.chkPivotShowToolbar.AutoSize = True
        Me.uiBtnEditColumn.Name = "uiBtnEditColumn"
        Me.uiBtnEditColumn.Text = "Edit Column"
        Me.uiBtnEditColumn.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.AutoSize = True
        Me.Label11.Text = "Label11"
        Me.uiBtnTotalColumn.Name = "uiBtnTotalColumn"
        Me.uiBtnTotalColumn.Text = "Total Column"
        Me.uiBtnTotalColumn.AutoSize = True
        Me.chkShowActivittyColumns.Name = "chkShowActivittyColumns"
        Me.chkShowActivittyColumns.Text = "Show Activitty Columns"
        Me.chkShowActivittyColumns.AutoSize = True
        Me.chkShowChildTree.Name = "chkShowChildTree"
        Me.chkShowChildTree.Text = "Show Child Tree"
        Me.chkShowChildTree.AutoSize = True
        Me.chkTaskListShowUserData.Name = "chkTaskListShowUserData"
        Me.chkTaskListShowUserData.Text = "Task List Show User Data"
        Me.chkTaskListShowUserData.AutoSize = True
        Me.cboVirtualMode.Name = "cboVirtualMode"
        Me.Label14.Name = "Label14"
        Me.Label14.AutoSize = True
        Me.Label14.Text = "Label14"
        Me.chkShowOutlookTasks.Name = "chkShowOutlookTasks"
        Me.chkShowOutlookTasks.Text = "Show Outlook Tasks"
        Me.chkShowOutlookTasks.AutoSize = True
        Me.Label12.Name = "Label12"
        Me.Label12.AutoSize = True
        Me.Label12.Text = "Label12"
        Me.cboTotalRowPosition.Name = "cboTotalRowPosition"
        Me.chkTotalRow.Name = "chkTotalRow"
        Me.chkTotalRow.Text = "Total Row"
        Me.chkTotalRow.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.AutoSize = True
        Me.Label7.Text = "Label7"
        Me.UiChkShowParentHeaders.Name = "UiChkShowParentHeaders"
        Me.UiChkShowParentHeaders.Text = "Show Parent Headers"
        Me.UiChkShowParentHeaders.AutoSize = True
        Me.chkAlternatingRows.Name = "chkAlternatingRows"
        Me.chkAlternatingRows.Text = "Alternating Rows"
        Me.chkAlternatingRows.AutoSize = True
        Me.chkHyperLinkEditMode.Name = "chkHyperLinkEditMode"
        Me.chkHyperLinkEditMode.Text = "Hyper Link Edit Mode"
        Me.chkHyperLinkEditMode.AutoSize = True
        Me.UiChkShowChildHeaders.Name = "UiChkShowChildHeaders"
        Me.UiChkShowChildHeaders.Text = "Show Child Headers"
        Me.UiChkShowChildHeaders.AutoSize = True
        Me.UiChkRepeatParentHeaders.Name = "UiChkRepeatParentHeaders"
        Me.UiChkRepeatParentHeaders.Text = "Repeat Parent Headers"
        Me.UiChkRepeatParentHeaders.AutoSize = True
        Me.chkShowCompleted.Name = "chkShowCompleted"
        Me.chkShowCompleted.Text = "Show Completed"
        Me.chkShowCompleted.AutoSize = True
        Me.chkShowGridEx.Name = "chkShowGridEx"
        Me.chkShowGridEx.Text = "Show Grid Ex"
        Me.chkShowGridEx.AutoSize = True
        Me.chkShowPrivate.Name = "chkShowPrivate"
        Me.chkShowPrivate.Text = "Show Private"
        Me.chkShowPrivate.AutoSize = True
        Me.chkAllowRemoveColumns.Name = "chkAllowRemoveColumns"
        Me.chkAllowRemoveColumns.Text = "Allow Remove Columns"
        Me.chkAllowRemoveColumns.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.Label13.AutoSize = True
        Me.Label13.Text = "Label13"
        Me.UiColorButton1.Name = "UiColorButton1"
        Me.UiColorButton1.Text = "Ui Color Button1"
        Me.UiColorButton1.AutoSize = True
        Me.cboGridlines.Name = "cboGridlines"
        Me.label5.Name = "label5"
        Me.label5.AutoSize = True
        Me.label5.Text = "label5"
        Me.cboGridlineStyle.Name = "cboGridlineStyle"
        Me.Gridlines.Name = "Gridlines"
        Me.Gridlines.AutoSize = True
        Me.Gridlines.Text = "Gridlines"
        Me.Label4.Name = "Label4"
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Label4"
        Me.cboEnterKey.Name = "cboEnterKey"
        Me.cboAutoSize.Name = "cboAutoSize"
        Me.cboScrollBars.Name = "cboScrollBars"
        Me.Label9.Name = "Label9"
        Me.Label9.AutoSize = True
        Me.Label9.Text = "Label9"
        Me.Label10.Name = "Label10"
        Me.Label10.AutoSize = True
        Me.Label10.Text = "Label10"
        Me.chkShowChart.Name = "chkShowChart"
        Me.chkShowChart.Text = "Show Chart"
        Me.chkShowChart.AutoSize = True
        Me.chkShowPivot.Name = "chkShowPivot"
        Me.chkShowPivot.Text = "Show Pivot"
        Me.chkShowPivot.AutoSize = True
        Me.pnlSelectors.Name = "pnlSelectors"
        Me.pnlSelectors.Size = New System.Drawing.Size(390, 150)
        Me.chkShowContactColumns.Name = "chkShowContactColumns"
        Me.chkShowContactColumns.Text = "Show Contact Columns"
        Me.chkShowContactColumns.AutoSize = True
        Me.chkShowGroupColumns.Name = "chkShowGroupColumns"
        Me.chkShowGroupColumns.Text = "Show Group Columns"
        Me.chkShowGroupColumns.AutoSize = True
        Me.UiCboDisplayParent.Name = "UiCboDisplayParent"
        Me.chkShowParentTableColumns.Name = "chkShowParentTableColumns"
        Me.chkShowParentTableColumns.Text = "Show Parent Table Columns"
        Me.chkShowParentTableColumns.AutoSize = True
        Me.chkShowCompanyColumns.Name = "chkShowCompanyColumns"
        Me.chkShowCompanyColumns.Text = "Show Company Columns"
        Me.chkShowCompanyColumns.AutoSize = True
        Me.chkShowOpportunityColumns.Name = "chkShowOpportunityColumns"
        Me.chkShowOpportunityColumns.Text = "Show Opportunity Columns"
        Me.chkShowOpportunityColumns.AutoSize = True
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.AutoSize = True
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Text = "Save"
        Me.uiBtnSave.AutoSize = True
        Me.chkShowOneRowPerRecord.Name = "chkShowOneRowPerRecord"
        Me.chkShowOneRowPerRecord.Text = "Show One Row Per Record"
        Me.chkShowOneRowPerRecord.AutoSize = True
        Me.Label21.Name = "Label21"
        Me.Label21.AutoSize = True
        Me.Label21.Text = "Label21"
        Me.Label3.Name = "Label3"
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Label3"
        Me.Label8.Name = "Label8"
        Me.Label8.AutoSize = True
        Me.Label8.Text = "Label8"
        Me.lblTextColorColor.Name = "lblTextColorColor"
        Me.lblTextColorColor.AutoSize = True
        Me.lblTextColorColor.Text = "Text Color Color"
        Me.cmbFieldsSelectColor.Name = "cmbFieldsSelectColor"
        Me.chkColumnsAllColor.Name = "chkColumnsAllColor"
        Me.chkColumnsAllColor.Text = "Columns All Color"
        Me.chkColumnsAllColor.AutoSize = True
        Me.lblBkgColor1Color.Name = "lblBkgColor1Color"
        Me.lblBkgColor1Color.AutoSize = True
        Me.lblBkgColor1Color.Text = "Bkg Color1Color"
        Me.lblBkgColor2Color.Name = "lblBkgColor2Color"
        Me.lblBkgColor2Color.AutoSize = True
        Me.lblBkgColor2Color.Text = "Bkg Color2Color"
        Me.lblRowsFontColor.Name = "lblRowsFontColor"
        Me.lblRowsFontColor.AutoSize = True
        Me.lblRowsFontColor.Text = "Rows Font Color"
        Me.Label18.Name = "Label18"
        Me.Label18.AutoSize = True
        Me.Label18.Text = "Label18"
        Me.cmbItemBkgStyleColor.Name = "cmbItemBkgStyleColor"
        Me.LabelStyle.Name = "LabelStyle"
        Me.LabelStyle.AutoSize = True
        Me.LabelStyle.Text = "Label Style"
        Me.LabelGradient.Name = "LabelGradient"
        Me.LabelGradient.AutoSize = True
        Me.LabelGradient.Text = "Label Gradient"
        Me.cmbAppearence.Name = "cmbAppearence"
        Me.Label19.Name = "Label19"
        Me.Label19.AutoSize = True
        Me.Label19.Text = "Label19"
        Me.TxtValue2Color.Name = "TxtValue2Color"
        Me.txtDateToColor.Name = "txtDateToColor"
        Me.radValue.Name = "radValue"
        Me.radValue.Text = "Value"
        Me.radValue.AutoSize = True
        Me.radDateRangeColor.Name = "radDateRangeColor"
        Me.radDateRangeColor.Text = "Date Range Color"
        Me.radDateRangeColor.AutoSize = True
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.AutoSize = True
        Me.lblCondition.Text = "Condition"
        Me.txtValue1Color.Name = "txtValue1Color"
        Me.lblFuture.Name = "lblFuture"
        Me.lblFuture.AutoSize = True
        Me.lblFuture.Text = "Future"
        Me.Label22.Name = "Label22"
        Me.Label22.AutoSize = True
        Me.Label22.Text = "Label22"
        Me.txtNameColor.Name = "txtNameColor"
        Me.GridEX_Conditions.Name = "GridEX_Conditions"
        Me.GridEX_Conditions.Size = New System.Drawing.Size(360, 200)
        Me.uiBtnAddColor.Name = "uiBtnAddColor"
        Me.uiBtnAddColor.Text = "Add Color"
        Me.uiBtnAddColor.AutoSize = True
        Me.uiBtnRemoveColor.Name = "uiBtnRemoveColor"
        Me.uiBtnRemoveColor.Text = "Remove Color"
        Me.uiBtnRemoveColor.AutoSize = True
        Me.pnlStyleFontAndColor.Name = "pnlStyleFontAndColor"
        Me.pnlStyleFontAndColor.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleFontAndColor.Text = "Style Font And Color"
        Me.pnlStyleKeyboard.Name = "pnlStyleKeyboard"
        Me.pnlStyleKeyboard.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleKeyboard.Text = "Style Keyboard"
        Me.pnlStyleMathPosition.Name = "pnlStyleMathPosition"
        Me.pnlStyleMathPosition.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleMathPosition.Text = "Style Math Position"
        Me.pnlStyleStyle.Name = "pnlStyleStyle"
        Me.pnlStyleStyle.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleStyle.Text = "Style Style"
        Me.pnlStyleColumns.Name = "pnlStyleColumns"
        Me.pnlStyleColumns.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleColumns.Text = "Style Columns"
        Me.pnlStyleSCrolBars.Name = "pnlStyleSCrolBars"
        Me.pnlStyleSCrolBars.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleSCrolBars.Text = "Style SCrol Bars"
        Me.pnlStyleGridLines.Name = "pnlStyleGridLines"
        Me.pnlStyleGridLines.Size = New System.Drawing.Size(390, 150)
        Me.pnlStyleGridLines.Text = "Style Grid Lines"
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.TabColumns.Name = "TabColumns"
        Me.TabColumns.Text = "Columns"
        Me.TabColorRules.Name = "TabColorRules"
        Me.TabColorRules.Text = "Color Rules"
        Me.TabStyle.Name = "TabStyle"
        Me.TabStyle.Text = "Style"
        Me.TabChart.Name = "TabChart"
        Me.TabChart.Text = "Chart"
        Me.TabPivotTable.Name = "TabPivotTable"
        Me.TabPivotTable.Text = "Pivot Table"
        Me.TabDataEntry.Name = "TabDataEntry"
        Me.TabDataEntry.Text = "Data Entry"
        Me.pnlListVirtualMode.Name = "pnlListVirtualMode"
        Me.pnlListVirtualMode.Size = New System.Drawing.Size(390, 150)
        Me.pnlListVirtualMode.Text = "List Virtual Mode"
        Me.pnlColumnOptions.Name = "pnlColumnOptions"
        Me.pnlColumnOptions.Size = New System.Drawing.Size(390, 150)
        Me.pnlColumnOptions.Text = "Column Options"
        Me.pnlChartOptions.Name = "pnlChartOptions"
        Me.pnlChartOptions.Size = New System.Drawing.Size(390, 150)
        Me.pnlChartOptions.Text = "Chart Options"
        Me.pnlPivotOptions.Name = "pnlPivotOptions"
        Me.pnlPivotOptions.Size = New System.Drawing.Size(390, 150)
        Me.pnlPivotOptions.Text = "Pivot Options"
        Me.lstColumnSets.Name = "lstColumnSets"
        Me.lstColumnSets.Size = New System.Drawing.Size(360, 120)
        Me.uiBtnDuplicateColor.Name = "uiBtnDuplicateColor"
        Me.uiBtnDuplicateColor.Text = "Duplicate Color"
        Me.uiBtnDuplicateColor.AutoSize = True
        Me.lstBoxDataDLYFiles.Name = "lstBoxDataDLYFiles"
        Me.lstBoxDataDLYFiles.Size = New System.Drawing.Size(360, 120)
        Me.GridEX_Fields.Name = "GridEX_Fields"
        Me.GridEX_Fields.Size = New System.Drawing.Size(360, 150)
        Me.uiBtnRemoveFields.Name = "uiBtnRemoveFields"
        Me.uiBtnRemoveFields.Text = "Remove Fields"
        Me.uiBtnRemoveFields.AutoSize = True
        Me.uiBtnAddFields.Name = "uiBtnAddFields"
        Me.uiBtnAddFields.Text = "Add Fields"
        Me.uiBtnAddFields.AutoSize = True
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Text = "Image"
        Me.btnImage.AutoSize = True
        Me.uiBtnSecurityFields.Name = "uiBtnSecurityFields"
        Me.uiBtnSecurityFields.Text = "Security Fields"
        Me.uiBtnSecurityFields.AutoSize = True
        Me.uiBtnEditFields.Name = "uiBtnEditFields"
        Me.uiBtnEditFields.Text = "Edit Fields"
        Me.uiBtnEditFields.AutoSize = True
        Me.uiBtnSetDefaultForms.Name = "uiBtnSetDefaultForms"
        Me.uiBtnSetDefaultForms.Text = "Set Default Forms"
        Me.uiBtnSetDefaultForms.AutoSize = True
        Me.uiBtnDuplicateForms.Name = "uiBtnDuplicateForms"
        Me.uiBtnDuplicateForms.Text = "Duplicate Forms"
        Me.uiBtnDuplicateForms.AutoSize = True
        Me.uiBtnEditForms.Name = "uiBtnEditForms"
        Me.uiBtnEditForms.Text = "Edit Forms"
        Me.uiBtnEditForms.AutoSize = True
        Me.uiBtnAddForms.Name = "uiBtnAddForms"
        Me.uiBtnAddForms.Text = "Add Forms"
        Me.uiBtnAddForms.AutoSize = True
        Me.uiBtnRemoveForms.Name = "uiBtnRemoveForms"
        Me.uiBtnRemoveForms.Text = "Remove Forms"
        Me.uiBtnRemoveForms.AutoSize = True
        Me.UiBtnDuplicateColumnSet.Name = "UiBtnDuplicateColumnSet"
        Me.UiBtnDuplicateColumnSet.Text = "Duplicate Column Set"
        Me.UiBtnDuplicateColumnSet.AutoSize = True
        Me.uiBtnNewColumnSet.Name = "uiBtnNewColumnSet"
        Me.uiBtnNewColumnSet.Text = "New Column Set"
        Me.uiBtnNewColumnSet.AutoSize = True
        Me.uiBtnDeleteColumnSet.Name = "uiBtnDeleteColumnSet"
        Me.uiBtnDeleteColumnSet.Text = "Delete Column Set"
        Me.uiBtnDeleteColumnSet.AutoSize = True
        Me.uiBtnRefreshColumnSet.Name = "uiBtnRefreshColumnSet"
        Me.uiBtnRefreshColumnSet.Text = "Refresh Column Set"
        Me.uiBtnRefreshColumnSet.AutoSize = True
        Me.cmbConditionBooleanColor.Name = "cmbConditionBooleanColor"
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbFieldsColor.Name = "cmbFieldsColor"
        Me.chkShowFilterRow.Name = "chkShowFilterRow"
        Me.chkShowFilterRow.Text = "Show Filter Row"
        Me.chkShowFilterRow.AutoSize = True
        Me.chkLockFilterPanels.Name = "chkLockFilterPanels"
        Me.chkLockFilterPanels.Text = "Lock Filter Panels"
        Me.chkLockFilterPanels.AutoSize = True
        Me.chkChartShowCaption.Name = "chkChartShowCaption"
        Me.chkChartShowCaption.Text = "Chart Show Caption"
        Me.chkChartShowCaption.AutoSize = True
        Me.chkPivotShowCaption.Name = "chkPivotShowCaption"
        Me.chkPivotShowCaption.Text = "Pivot Show Caption"
        Me.chkPivotShowCaption.AutoSize = True
        Me.pnlChartLayouts.Name = "pnlChartLayouts"
        Me.pnlChartLayouts.Size = New System.Drawing.Size(390, 150)
        Me.pnlChartLayouts.Text = "Chart Layouts"
        Me.uiBtnDuplicateCharts.Name = "uiBtnDuplicateCharts"
        Me.uiBtnDuplicateCharts.Text = "Duplicate Charts"
        Me.uiBtnDuplicateCharts.AutoSize = True
        Me.uiBtnEditCharts.Name = "uiBtnEditCharts"
        Me.uiBtnEditCharts.Text = "Edit Charts"
        Me.uiBtnEditCharts.AutoSize = True
        Me.uiBtnAddCharts.Name = "uiBtnAddCharts"
        Me.uiBtnAddCharts.Text = "Add Charts"
        Me.uiBtnAddCharts.AutoSize = True
        Me.uiBtnRemoveCharts.Name = "uiBtnRemoveCharts"
        Me.uiBtnRemoveCharts.Text = "Remove Charts"
        Me.uiBtnRemoveCharts.AutoSize = True
        Me.lstBoxDataChartFiles.Name = "lstBoxDataChartFiles"
        Me.lstBoxDataChartFiles.Size = New System.Drawing.Size(360, 120)
        Me.pnlChartControl.Name = "pnlChartControl"
        Me.pnlChartControl.Size = New System.Drawing.Size(390, 150)
        Me.pnlPivotControl.Name = "pnlPivotControl"
        Me.pnlPivotControl.Size = New System.Drawing.Size(390, 150)
        Me.pnlPivotLayouts.Name = "pnlPivotLayouts"
        Me.pnlPivotLayouts.Size = New System.Drawing.Size(390, 150)
        Me.pnlPivotLayouts.Text = "Pivot Layouts"
        Me.uiBtnDuplicatePivots.Name = "uiBtnDuplicatePivots"
        Me.uiBtnDuplicatePivots.Text = "Duplicate Pivots"
        Me.uiBtnDuplicatePivots.AutoSize = True
        Me.uiBtnEditPivots.Name = "uiBtnEditPivots"
        Me.uiBtnEditPivots.Text = "Edit Pivots"
        Me.uiBtnEditPivots.AutoSize = True
        Me.uiBtnAddPivots.Name = "uiBtnAddPivots"
        Me.uiBtnAddPivots.Text = "Add Pivots"
        Me.uiBtnAddPivots.AutoSize = True
        Me.uiBtnRemovePivots.Name = "uiBtnRemovePivots"
        Me.uiBtnRemovePivots.Text = "Remove Pivots"
        Me.uiBtnRemovePivots.AutoSize = True
        Me.lstBoxDataPivotFiles.Name = "lstBoxDataPivotFiles"
        Me.lstBoxDataPivotFiles.Size = New System.Drawing.Size(360, 120)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(390, 150)
        Me.GroupControl1.Text = "Group Control1"
        Me.Label26.Name = "Label26"
        Me.Label26.AutoSize = True
        Me.Label26.Text = "Label26"
        Me.uiBtnAdvanced.Name = "uiBtnAdvanced"
        Me.uiBtnAdvanced.Text = "Advanced"
        Me.uiBtnAdvanced.AutoSize = True
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(200, 260)
        flow_TabColumns.Controls.Add(Me.lbAvail)
        flow_pnlChartOptions.Controls.Add(Me.chkChartShowToolbar)
        flow_pnlPivotOptions.Controls.Add(Me.chkPivotShowToolbar)
        flow_TabColumns.Controls.Add(Me.Label11)
        flow_pnlSelectors.Controls.Add(Me.chkShowActivittyColumns)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowChildTree)
        flow_pnlColumnOptions.Controls.Add(Me.chkTaskListShowUserData)
        flow_pnlListVirtualMode.Controls.Add(Me.cboVirtualMode)
        flow_pnlListVirtualMode.Controls.Add(Me.Label14)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowOutlookTasks)
        flow_TabColumns.Controls.Add(Me.Label12)
        flow_pnlStyleMathPosition.Controls.Add(Me.cboTotalRowPosition)
        flow_pnlStyleMathPosition.Controls.Add(Me.chkTotalRow)
        flow_pnlStyleMathPosition.Controls.Add(Me.Label7)
        flow_pnlStyleStyle.Controls.Add(Me.UiChkShowParentHeaders)
        flow_pnlStyleStyle.Controls.Add(Me.chkAlternatingRows)
        flow_pnlStyleStyle.Controls.Add(Me.chkHyperLinkEditMode)
        flow_pnlStyleStyle.Controls.Add(Me.UiChkShowChildHeaders)
        flow_pnlStyleStyle.Controls.Add(Me.UiChkRepeatParentHeaders)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowCompleted)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowGridEx)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowPrivate)
        flow_pnlStyleColumns.Controls.Add(Me.chkAllowRemoveColumns)
        flow_pnlStyleFontAndColor.Controls.Add(Me.Label13)
        flow_pnlStyleFontAndColor.Controls.Add(Me.UiColorButton1)
        flow_pnlStyleFontAndColor.Controls.Add(Me.btnGridBaseFont)
        flow_pnlStyleGridLines.Controls.Add(Me.cboGridlines)
        flow_pnlStyleGridLines.Controls.Add(Me.label5)
        flow_pnlStyleGridLines.Controls.Add(Me.cboGridlineStyle)
        flow_pnlStyleGridLines.Controls.Add(Me.Gridlines)
        flow_pnlStyleKeyboard.Controls.Add(Me.Label4)
        flow_pnlStyleKeyboard.Controls.Add(Me.cboEnterKey)
        flow_pnlStyleColumns.Controls.Add(Me.cboAutoSize)
        flow_pnlStyleSCrolBars.Controls.Add(Me.cboScrollBars)
        flow_pnlStyleSCrolBars.Controls.Add(Me.Label9)
        flow_pnlStyleColumns.Controls.Add(Me.Label10)
        flow_pnlChartOptions.Controls.Add(Me.chkShowChart)
        flow_pnlPivotOptions.Controls.Add(Me.chkShowPivot)
        flow_TabColumns.Controls.Add(Me.pnlSelectors)
        flow_pnlSelectors.Controls.Add(Me.chkShowContactColumns)
        flow_pnlSelectors.Controls.Add(Me.chkShowGroupColumns)
        flow_pnlSelectors.Controls.Add(Me.UiCboDisplayParent)
        flow_pnlSelectors.Controls.Add(Me.chkShowParentTableColumns)
        flow_pnlSelectors.Controls.Add(Me.chkShowCompanyColumns)
        flow_pnlSelectors.Controls.Add(Me.chkShowOpportunityColumns)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowOneRowPerRecord)
        flow_TabColorRules.Controls.Add(Me.GridEX_Conditions)
        flow_TabColorRules.Controls.Add(Me.uiBtnAddColor)
        flow_TabColorRules.Controls.Add(Me.uiBtnRemoveColor)
        flow_TabStyle.Controls.Add(Me.pnlStyleFontAndColor)
        flow_TabStyle.Controls.Add(Me.pnlStyleKeyboard)
        flow_TabStyle.Controls.Add(Me.pnlStyleMathPosition)
        flow_TabStyle.Controls.Add(Me.pnlStyleStyle)
        flow_TabStyle.Controls.Add(Me.pnlStyleColumns)
        flow_TabStyle.Controls.Add(Me.pnlStyleSCrolBars)
        flow_TabStyle.Controls.Add(Me.pnlStyleGridLines)
        Me.XtraTabControl1.TabPages.Add(Me.TabColumns)
        Me.XtraTabControl1.TabPages.Add(Me.TabColorRules)
        Me.XtraTabControl1.TabPages.Add(Me.TabStyle)
        Me.XtraTabControl1.TabPages.Add(Me.TabChart)
        Me.XtraTabControl1.TabPages.Add(Me.TabPivotTable)
        Me.XtraTabControl1.TabPages.Add(Me.TabDataEntry)
        flow_TabColumns.Controls.Add(Me.pnlListVirtualMode)
        flow_TabColumns.Controls.Add(Me.pnlColumnOptions)
        flow_TabChart.Controls.Add(Me.pnlChartOptions)
        flow_TabPivotTable.Controls.Add(Me.pnlPivotOptions)
        flow_TabColorRules.Controls.Add(Me.uiBtnDuplicateColor)
        flow_pnlColumnOptions.Controls.Add(Me.chkShowFilterRow)
        flow_pnlColumnOptions.Controls.Add(Me.chkLockFilterPanels)
        flow_pnlChartOptions.Controls.Add(Me.chkChartShowCaption)
        flow_pnlPivotOptions.Controls.Add(Me.chkPivotShowCaption)
        flow_TabChart.Controls.Add(Me.pnlChartLayouts)
        flow_pnlChartLayouts.Controls.Add(Me.uiBtnDuplicateCharts)
        flow_pnlChartLayouts.Controls.Add(Me.uiBtnEditCharts)
        flow_pnlChartLayouts.Controls.Add(Me.uiBtnAddCharts)
        flow_pnlChartLayouts.Controls.Add(Me.uiBtnRemoveCharts)
        flow_pnlChartLayouts.Controls.Add(Me.lstBoxDataChartFiles)
        flow_TabChart.Controls.Add(Me.pnlChartControl)
        flow_TabPivotTable.Controls.Add(Me.pnlPivotControl)
        flow_TabPivotTable.Controls.Add(Me.pnlPivotLayouts)
        flow_pnlPivotLayouts.Controls.Add(Me.uiBtnDuplicatePivots)
        flow_pnlPivotLayouts.Controls.Add(Me.uiBtnEditPivots)
        flow_pnlPivotLayouts.Controls.Add(Me.uiBtnAddPivots)
        flow_pnlPivotLayouts.Controls.Add(Me.uiBtnRemovePivots)
        flow_pnlPivotLayouts.Controls.Add(Me.lstBoxDataPivotFiles)
        flow_TabStyle.Controls.Add(Me.GroupControl1)
        flow_GroupControl1.Controls.Add(Me.Label26)
        flow_GroupControl1.Controls.Add(Me.uiBtnAdvanced)
        flow_TabColumns.Controls.Add(Me.lbVisible)
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnSave.Text = "Save"
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.XtraTabControl1.TabPages.Add(Me.TabColumns)
        Me.XtraTabControl1.TabPages.Add(Me.TabColorRules)
        Me.XtraTabControl1.TabPages.Add(Me.TabStyle)
        Me.XtraTabControl1.TabPages.Add(Me.TabChart)
        Me.XtraTabControl1.TabPages.Add(Me.TabPivotTable)
        Me.XtraTabControl1.TabPages.Add(Me.TabDataEntry)
        flow_TabColumns.Controls.Add(Me.lstColumnSets)
        flow_TabDataEntry.Controls.Add(Me.lstBoxDataDLYFiles)
        flow_TabDataEntry.Controls.Add(Me.GridEX_Fields)
        flow_TabDataEntry.Controls.Add(Me.uiBtnRemoveFields)
        flow_TabDataEntry.Controls.Add(Me.uiBtnAddFields)
        flow_TabDataEntry.Controls.Add(Me.btnImage)
        flow_TabDataEntry.Controls.Add(Me.uiBtnSecurityFields)
        flow_TabDataEntry.Controls.Add(Me.uiBtnEditFields)
        flow_TabDataEntry.Controls.Add(Me.uiBtnSetDefaultForms)
        flow_TabDataEntry.Controls.Add(Me.uiBtnDuplicateForms)
        flow_TabDataEntry.Controls.Add(Me.uiBtnEditForms)
        flow_TabDataEntry.Controls.Add(Me.uiBtnAddForms)
        flow_TabDataEntry.Controls.Add(Me.uiBtnRemoveForms)
        flow_TabColumns.Controls.Add(Me.UiBtnDuplicateColumnSet)
        flow_TabColumns.Controls.Add(Me.uiBtnNewColumnSet)
        flow_TabColumns.Controls.Add(Me.uiBtnDeleteColumnSet)
        flow_TabColumns.Controls.Add(Me.uiBtnRefreshColumnSet)
        flow_TabColumns.Controls.Add(Me.uiBtnMoveDown)
        flow_TabColumns.Controls.Add(Me.uiBtnMoveUp)
        flow_TabColorRules.Controls.Add(Me.cmbConditionBooleanColor)
        flow_TabColorRules.Controls.Add(Me.cmbCondition)
        flow_TabColorRules.Controls.Add(Me.cmbFieldsColor)
        flow_TabColumns.Controls.Add(Me.uiBtnEditColumn)
        flow_TabColumns.Controls.Add(Me.uiBtnTotalColumn)
        flow_TabColumns.Controls.Add(Me.uiBtnAdd)
        flow_TabColumns.Controls.Add(Me.uiBtnRemove)
        flow_TabColorRules.Controls.Add(Me.Label21)
        flow_TabColorRules.Controls.Add(Me.Label3)
        flow_TabColorRules.Controls.Add(Me.Label8)
        flow_TabColorRules.Controls.Add(Me.uiBtnMoreOptionsColor)
        flow_TabColorRules.Controls.Add(Me.lblTextColorColor)
        flow_TabColorRules.Controls.Add(Me.cmbFieldsSelectColor)
        flow_TabColorRules.Controls.Add(Me.chkColumnsAllColor)
        flow_TabColorRules.Controls.Add(Me.lblBkgColor1Color)
        flow_TabColorRules.Controls.Add(Me.btnRowsFontColor)
        flow_TabColorRules.Controls.Add(Me.lblBkgColor2Color)
        flow_TabColorRules.Controls.Add(Me.lblRowsFontColor)
        flow_TabColorRules.Controls.Add(Me.Label18)
        flow_TabColorRules.Controls.Add(Me.btnBkgColor1Color)
        flow_TabColorRules.Controls.Add(Me.cmbItemBkgStyleColor)
        flow_TabColorRules.Controls.Add(Me.btnTextColorColor)
        flow_TabColorRules.Controls.Add(Me.LabelStyle)
        flow_TabColorRules.Controls.Add(Me.LabelGradient)
        flow_TabColorRules.Controls.Add(Me.cmbAppearence)
        flow_TabColorRules.Controls.Add(Me.btnBkgColor2Color)
        flow_TabColorRules.Controls.Add(Me.Label19)
        flow_TabColorRules.Controls.Add(Me.TxtValue2Color)
        flow_TabColorRules.Controls.Add(Me.txtDateToColor)
        flow_TabColorRules.Controls.Add(Me.radValue)
        flow_TabColorRules.Controls.Add(Me.radDateRangeColor)
        flow_TabColorRules.Controls.Add(Me.lblCondition)
        flow_TabColorRules.Controls.Add(Me.txtValue1Color)
        flow_TabColorRules.Controls.Add(Me.lblFuture)
        flow_TabColorRules.Controls.Add(Me.Label22)
        flow_TabColorRules.Controls.Add(Me.txtNameColor)
        flow_TabDataEntry.Controls.Add(Me.grpDataEntryFields)
        Me.grpDataEntryFields.Name = "grpDataEntryFields"
        flow_TabDataEntry.Controls.Add(Me.grpDataEntryForms)
        Me.grpDataEntryForms.Name = "grpDataEntryForms"
        Me.pnlChartControl.Controls.Add(Me.ChartControl1)
        Me.ChartControl1.Name = "ChartControl1"
        Me.pnlPivotControl.Controls.Add(Me.PivotControl1)
        Me.PivotControl1.Name = "PivotControl1"
        flow_pnlColumnOptions.Controls.Add(Me.chkParentColumnsGrey)
        Me.chkParentColumnsGrey.Name = "chkParentColumnsGrey"
        flow_TabDataEntry.Controls.Add(Me.uiBtnDataMoreOptions)
        Me.uiBtnDataMoreOptions.Name = "uiBtnDataMoreOptions"
        flow_pnlColumnOptions.Controls.Add(Me.UiChkShowPreviewPanel)
        Me.UiChkShowPreviewPanel.Name = "UiChkShowPreviewPanel"
        flow_pnlColumnOptions.Controls.Add(Me.cboFieldPreviewPanel)
        Me.cboFieldPreviewPanel.Name = "cboFieldPreviewPanel"
        flow_pnlColumnOptions.Controls.Add(Me.chkParentColumnsItalic)
        Me.chkParentColumnsItalic.Name = "chkParentColumnsItalic"
        flow_pnlColumnOptions.Controls.Add(Me.chkRefreshOnNavigate)
        Me.chkRefreshOnNavigate.Name = "chkRefreshOnNavigate"
        flow_pnlColumnOptions.Controls.Add(Me.chkAutoFilterPanels)
        Me.chkAutoFilterPanels.Name = "chkAutoFilterPanels"
        flow_pnlColumnOptions.Controls.Add(Me.chkStickyFilters)
        Me.chkStickyFilters.Name = "chkStickyFilters"
        flow_TabStyle.Controls.Add(Me.LinkLabel1)
        Me.LinkLabel1.Name = "LinkLabel1"
        flow_TabStyle.Controls.Add(Me.IButton1)
        Me.IButton1.Name = "IButton1"
        flow_TabStyle.Controls.Add(Me.DropDownButton1)
        Me.DropDownButton1.Name = "DropDownButton1"
        flow_TabChart.Controls.Add(Me.GuageControl1)
        Me.GuageControl1.Name = "GuageControl1"
        Me.Controls.Add(Me.lblInvisibletotargetfocus)
        Me.lblInvisibletotargetfocus.Name = "lblInvisibletotargetfocus"
        Me.ChartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.XtraTabControl1)
        Dim flow_Buttons As New System.Windows.Forms.FlowLayoutPanel()
        flow_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        flow_Buttons.Height = 40
        flow_Buttons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        flow_Buttons.Controls.Add(Me.uiBtnCancel)
        flow_Buttons.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(flow_Buttons)
        For Each ImageList As System.Windows.Forms.ImageList In New System.Windows.Forms.ImageList() {Me.imgListBoxes, Me.imgButtons, Me.ImageListNav}
            ImageList.ImageSize = New System.Drawing.Size(16, 16)
            For i As Integer = 0 To 2
                ImageList.Images.Add(New System.Drawing.Bitmap(16, 16))
            Next
        Next
        Me.lstColumnSets.ImageList = Me.imgListBoxes
        Me.lstBoxDataChartFiles.ImageList = Me.imgListBoxes
        Me.lstBoxDataPivotFiles.ImageList = Me.imgListBoxes
        Me.lstBoxDataDLYFiles.ImageList = Me.imgListBoxes
        Me.lbAvail.ImageList = Me.imgListBoxes
        Me.lbVisible.ImageList = Me.imgListBoxes
        Me.ClientSize = New System.Drawing.Size(880, 600)
        Me.Name = "frmDesignerMobile"
        Me.Text = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
