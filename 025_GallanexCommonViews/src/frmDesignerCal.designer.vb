Partial Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesignerCal))
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.UiColorButtonMonthAlt = New Janus.Windows.EditControls.UIColorButton
        Me.ImageListWizard = New System.Windows.Forms.ImageList(Me.components)
        Me.UiColorButtonDay = New Janus.Windows.EditControls.UIColorButton
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.cboBottomTierInterval = New System.Windows.Forms.ComboBox
        Me.nudBottomTierCount = New System.Windows.Forms.NumericUpDown
        Me.cboTimescaleTiers = New System.Windows.Forms.ComboBox
        Me.cboMiddleTierFormat = New System.Windows.Forms.ComboBox
        Me.grbBottomTier = New System.Windows.Forms.GroupBox
        Me.cboBottomTierFormat = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.ImageListGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.fontDialog1 = New System.Windows.Forms.FontDialog
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog
        Me.cldStyle = New System.Windows.Forms.ColorDialog
        Me.pageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.btnPaper = New Janus.Windows.EditControls.UIButton
        Me.UiColorButtonDayNon = New Janus.Windows.EditControls.UIColorButton
        Me.UiColorButtonMonth = New Janus.Windows.EditControls.UIColorButton
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.ImageListTab = New System.Windows.Forms.ImageList(Me.components)
        Me.TabSchedule = New DevExpress.XtraTab.XtraTabPage
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.chkLockFilterPanels = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowCleared = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowOutlookTasks = New DevExpress.XtraEditors.CheckEdit
        Me.chkHideTimeless = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowPrivate = New DevExpress.XtraEditors.CheckEdit
        Me.chkUseACTColors = New DevExpress.XtraEditors.CheckEdit
        Me.pnlScheduleDayWeek = New DevExpress.XtraEditors.GroupControl
        Me.clcStartTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.label3 = New System.Windows.Forms.Label
        Me.cboHourFormat = New System.Windows.Forms.ComboBox
        Me.lblBannerHeight = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTimeIncrements = New System.Windows.Forms.Label
        Me.clcEndTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.radBtn24 = New System.Windows.Forms.RadioButton
        Me.cboDayEndHour = New System.Windows.Forms.ComboBox
        Me.uitbarBannerHeight = New Janus.Windows.EditControls.UITrackBar
        Me.cboDayStartHour = New System.Windows.Forms.ComboBox
        Me.label5 = New System.Windows.Forms.Label
        Me.radBtn12 = New System.Windows.Forms.RadioButton
        Me.uitbarTimeIncrements = New Janus.Windows.EditControls.UITrackBar
        Me.pnlScheduleWeekMonth = New DevExpress.XtraEditors.GroupControl
        Me.UiChkHideIconAndText = New DevExpress.XtraEditors.CheckEdit
        Me.UiChkHideTime = New DevExpress.XtraEditors.CheckEdit
        Me.lblAppointmentHeight = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblNumberOfWeeks = New System.Windows.Forms.Label
        Me.chkCompressWeenEnds = New DevExpress.XtraEditors.CheckEdit
        Me.uitbarAppointmentHeight = New Janus.Windows.EditControls.UITrackBar
        Me.Label10 = New System.Windows.Forms.Label
        Me.uitbarNumberOfWeeks = New Janus.Windows.EditControls.UITrackBar
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.pnlProjectOptions = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.cboGroup4 = New System.Windows.Forms.ComboBox
        Me.cboGroup3 = New System.Windows.Forms.ComboBox
        Me.cboGroup2 = New System.Windows.Forms.ComboBox
        Me.cboGroup1 = New System.Windows.Forms.ComboBox
        Me.chkProjectMasterSwitchTimeLineHide = New DevExpress.XtraEditors.CheckEdit
        Me.cboDataEntry = New System.Windows.Forms.ComboBox
        Me.chkProjectMasterSwitchTimeLine = New DevExpress.XtraEditors.CheckEdit
        Me.cboEndDate = New System.Windows.Forms.ComboBox
        Me.cboLabel1 = New System.Windows.Forms.ComboBox
        Me.chkProjectMasterSwitchCalendar = New DevExpress.XtraEditors.CheckEdit
        Me.cboStartDate = New System.Windows.Forms.ComboBox
        Me.cboLabel2 = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.chkProjectMasterSwitch = New DevExpress.XtraEditors.CheckEdit
        Me.cboCustomTables = New System.Windows.Forms.ComboBox
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlScheduleFontColor = New DevExpress.XtraEditors.GroupControl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnDayFont = New Janus.Windows.EditControls.UIButton
        Me.btnDayViewFont = New Janus.Windows.EditControls.UIButton
        Me.btnWeekfont = New Janus.Windows.EditControls.UIButton
        Me.lblDayFont = New System.Windows.Forms.Label
        Me.lblDayViewFont = New System.Windows.Forms.Label
        Me.btnMonthFont = New Janus.Windows.EditControls.UIButton
        Me.lblWeekFont = New System.Windows.Forms.Label
        Me.lblMonthFont = New System.Windows.Forms.Label
        Me.chkUniquePanelsPosition = New DevExpress.XtraEditors.CheckEdit
        Me.lblDayColor = New System.Windows.Forms.Label
        Me.lblMonthColor = New System.Windows.Forms.Label
        Me.btnDayColor = New Janus.Windows.EditControls.UIButton
        Me.btnWeekColor = New Janus.Windows.EditControls.UIButton
        Me.btnDayViewColor = New Janus.Windows.EditControls.UIButton
        Me.lblDayViewColor = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblPrintDateHeadingFont = New System.Windows.Forms.Label
        Me.btnPrintDayFont = New Janus.Windows.EditControls.UIButton
        Me.lblPrintMonthFont = New System.Windows.Forms.Label
        Me.btnPrintWeekFont = New Janus.Windows.EditControls.UIButton
        Me.lblPrintWeekFont = New System.Windows.Forms.Label
        Me.lblPrintDayFont = New System.Windows.Forms.Label
        Me.btnPrintMonthFont = New Janus.Windows.EditControls.UIButton
        Me.btnHeading = New Janus.Windows.EditControls.UIButton
        Me.btnMonthColor = New Janus.Windows.EditControls.UIButton
        Me.lblWeekColor = New System.Windows.Forms.Label
        Me.label8 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.UiColorButtonWeek = New Janus.Windows.EditControls.UIColorButton
        Me.Label48 = New System.Windows.Forms.Label
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.UiChkGradientFill = New DevExpress.XtraEditors.CheckEdit
        Me.uichkUseSuperTooltips = New DevExpress.XtraEditors.CheckEdit
        Me.TabMultiColumn = New DevExpress.XtraTab.XtraTabPage
        Me.pnlMultiColumnResourceTracking = New DevExpress.XtraEditors.GroupControl
        Me.Label59 = New System.Windows.Forms.Label
        Me.UiChkDisplayMultipleResources = New DevExpress.XtraEditors.CheckEdit
        Me.Label36 = New System.Windows.Forms.Label
        Me.UiChkDisplayUnAssignedColumn = New DevExpress.XtraEditors.CheckEdit
        Me.pnlMultiColumnSideBySide = New DevExpress.XtraEditors.GroupControl
        Me.UiColorButtonUsers = New Janus.Windows.EditControls.UIColorButton
        Me.UiRadioAll = New Janus.Windows.EditControls.UIRadioButton
        Me.uiBtnColumnsMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiChkColumnsTaskListFilter = New DevExpress.XtraEditors.CheckEdit
        Me.UiRadioPriorityName = New Janus.Windows.EditControls.UIRadioButton
        Me.uiChkColumnsOnMonthly = New DevExpress.XtraEditors.CheckEdit
        Me.lstOrder = New System.Windows.Forms.ListBox
        Me.UiRadioUser = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioOpportunity = New Janus.Windows.EditControls.UIRadioButton
        Me.uiBtnColumnsMoveDown = New Janus.Windows.EditControls.UIButton
        Me.UiRadioProject = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioType = New Janus.Windows.EditControls.UIRadioButton
        Me.uibtnManagerResources = New System.Windows.Forms.Button
        Me.uiBtnACTResources = New System.Windows.Forms.Button
        Me.UiRadioResources = New Janus.Windows.EditControls.UIRadioButton
        Me.TabHoliday = New DevExpress.XtraTab.XtraTabPage
        Me.pnlInvitations = New DevExpress.XtraEditors.GroupControl
        Me.lblBkgTentativeColor = New System.Windows.Forms.Label
        Me.chkInvitationShow = New DevExpress.XtraEditors.CheckEdit
        Me.btnTentativeColor = New System.Windows.Forms.Button
        Me.chkInvitationStatus = New DevExpress.XtraEditors.CheckEdit
        Me.chkInvitationAccept = New DevExpress.XtraEditors.CheckEdit
        Me.lblBkgAcceptedColor = New System.Windows.Forms.Label
        Me.ChkInvitationAcceptedColor = New DevExpress.XtraEditors.CheckEdit
        Me.ChkInvitationTentativeColor = New DevExpress.XtraEditors.CheckEdit
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnAcceptedColor = New System.Windows.Forms.Button
        Me.pnlHolidays = New DevExpress.XtraEditors.GroupControl
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.UiColorButtonHoliday = New Janus.Windows.EditControls.UIColorButton
        Me.GridEX_Google = New Janus.Windows.GridEX.GridEX
        Me.pnlPopups = New DevExpress.XtraEditors.GroupControl
        Me.uichkUseSuperTooltipsStanard = New DevExpress.XtraEditors.CheckEdit
        Me.uichkUseSuperTooltipsExtened = New DevExpress.XtraEditors.CheckEdit
        Me.lblSuperTooltipFooterFont = New System.Windows.Forms.Label
        Me.lblSuperTooltipFont = New System.Windows.Forms.Label
        Me.btnSuperTooltipFont = New Janus.Windows.EditControls.UIButton
        Me.btnSuperTooltipFooterFont = New Janus.Windows.EditControls.UIButton
        Me.TabGenerals = New DevExpress.XtraTab.XtraTabPage
        Me.pnlScheduleColor = New DevExpress.XtraEditors.GroupControl
        Me.pnlGeneralWorkWeek = New DevExpress.XtraEditors.GroupControl
        Me.Label60 = New System.Windows.Forms.Label
        Me.cboFirstDay = New System.Windows.Forms.ComboBox
        Me.chkTuesday = New DevExpress.XtraEditors.CheckEdit
        Me.cboFirstWeek = New System.Windows.Forms.ComboBox
        Me.label1 = New System.Windows.Forms.Label
        Me.chkThursday = New DevExpress.XtraEditors.CheckEdit
        Me.chkSaturday = New DevExpress.XtraEditors.CheckEdit
        Me.chkSunday = New DevExpress.XtraEditors.CheckEdit
        Me.chkMonday = New DevExpress.XtraEditors.CheckEdit
        Me.chkFriday = New DevExpress.XtraEditors.CheckEdit
        Me.chkWednesday = New DevExpress.XtraEditors.CheckEdit
        Me.label2 = New System.Windows.Forms.Label
        Me.pnlGeneralNavigation = New DevExpress.XtraEditors.GroupControl
        Me.chkWeekNumbers = New DevExpress.XtraEditors.CheckEdit
        Me.chkAllowDrop = New DevExpress.XtraEditors.CheckEdit
        Me.chkBolden = New DevExpress.XtraEditors.CheckEdit
        Me.chkSelectionStyle = New DevExpress.XtraEditors.CheckEdit
        Me.pnlGeneralMouse = New DevExpress.XtraEditors.GroupControl
        Me.chkAppointmentStopDrag = New DevExpress.XtraEditors.CheckEdit
        Me.cboMouseDrag = New System.Windows.Forms.ComboBox
        Me.cboMouseDoubleClick = New System.Windows.Forms.ComboBox
        Me.chkMouseDoubleClick = New DevExpress.XtraEditors.CheckEdit
        Me.chkMouseDrag = New DevExpress.XtraEditors.CheckEdit
        Me.pnlTimelineScale = New DevExpress.XtraEditors.GroupControl
        Me.chkAutoAdjustTimeline = New DevExpress.XtraEditors.CheckEdit
        Me.nudHeight = New System.Windows.Forms.NumericUpDown
        Me.grbMiddleTier = New System.Windows.Forms.GroupBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.nudMiddleTierCount = New System.Windows.Forms.NumericUpDown
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.cboMiddleTierInterval = New System.Windows.Forms.ComboBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.nudSize = New System.Windows.Forms.NumericUpDown
        Me.grbTopTier = New System.Windows.Forms.GroupBox
        Me.cboTopTierFormat = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.nudTopTierCount = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.cboTopTierInterval = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.TabTimeLines = New DevExpress.XtraTab.XtraTabPage
        Me.lblTmelineWarning = New System.Windows.Forms.Label
        Me.pnlTimelineOptions = New DevExpress.XtraEditors.GroupControl
        Me.UiBtnFormatTimeLineView = New Janus.Windows.EditControls.UIButton
        Me.CheckBox1 = New DevExpress.XtraEditors.CheckEdit
        Me.ImageListPlusMinus = New System.Windows.Forms.ImageList(Me.components)
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.TabStyle = New DevExpress.XtraTab.XtraTabPage
        Me.TabProjects = New DevExpress.XtraTab.XtraTabPage
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.nudBottomTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBottomTier.SuspendLayout()
        Me.TabSchedule.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.chkLockFilterPanels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCleared.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOutlookTasks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideTimeless.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseACTColors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlScheduleDayWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScheduleDayWeek.SuspendLayout()
        CType(Me.pnlScheduleWeekMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScheduleWeekMonth.SuspendLayout()
        CType(Me.UiChkHideIconAndText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkHideTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompressWeenEnds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        Me.pnlProjectOptions.SuspendLayout()
        CType(Me.chkProjectMasterSwitchTimeLineHide.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProjectMasterSwitchTimeLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProjectMasterSwitchCalendar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProjectMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlScheduleFontColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScheduleFontColor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkUniquePanelsPosition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.UiChkGradientFill.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkUseSuperTooltips.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMultiColumn.SuspendLayout()
        CType(Me.pnlMultiColumnResourceTracking, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMultiColumnResourceTracking.SuspendLayout()
        CType(Me.UiChkDisplayMultipleResources.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkDisplayUnAssignedColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMultiColumnSideBySide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMultiColumnSideBySide.SuspendLayout()
        CType(Me.uiChkColumnsTaskListFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkColumnsOnMonthly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabHoliday.SuspendLayout()
        CType(Me.pnlInvitations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvitations.SuspendLayout()
        CType(Me.chkInvitationShow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInvitationStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInvitationAccept.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkInvitationAcceptedColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkInvitationTentativeColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHolidays.SuspendLayout()
        CType(Me.GridEX_Google, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPopups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPopups.SuspendLayout()
        CType(Me.uichkUseSuperTooltipsStanard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkUseSuperTooltipsExtened.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGenerals.SuspendLayout()
        CType(Me.pnlScheduleColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScheduleColor.SuspendLayout()
        CType(Me.pnlGeneralWorkWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralWorkWeek.SuspendLayout()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGeneralNavigation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralNavigation.SuspendLayout()
        CType(Me.chkWeekNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDrop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBolden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSelectionStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGeneralMouse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralMouse.SuspendLayout()
        CType(Me.chkAppointmentStopDrag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMouseDoubleClick.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMouseDrag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTimelineScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTimelineScale.SuspendLayout()
        CType(Me.chkAutoAdjustTimeline.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbMiddleTier.SuspendLayout()
        CType(Me.nudMiddleTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbTopTier.SuspendLayout()
        CType(Me.nudTopTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTimeLines.SuspendLayout()
        CType(Me.pnlTimelineOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTimelineOptions.SuspendLayout()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.TabStyle.SuspendLayout()
        Me.TabProjects.SuspendLayout()
        Me.SuspendLayout()
        'lblHeader
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(136, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(707, 25)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Text = "Calendar Options"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(573, 41)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(88, 13)
        Me.Label33.TabIndex = 129
        Me.Label33.Text = "Odd Month Color"
        'UiColorButtonMonthAlt
        Me.UiColorButtonMonthAlt.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonMonthAlt.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonMonthAlt.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButtonMonthAlt.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonMonthAlt.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonMonthAlt.ColorPicker.Name = ""
        Me.UiColorButtonMonthAlt.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonthAlt.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonMonthAlt.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonMonthAlt.ColorPicker.TabIndex = 0
        Me.UiColorButtonMonthAlt.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.UiColorButtonMonthAlt.Location = New System.Drawing.Point(531, 34)
        Me.UiColorButtonMonthAlt.Name = "UiColorButtonMonthAlt"
        Me.UiColorButtonMonthAlt.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonthAlt.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonMonthAlt.TabIndex = 128
        Me.UiColorButtonMonthAlt.UseColorName = False
        'ImageListWizard
        Me.ImageListWizard.ImageStream = CType(resources.GetObject("ImageListWizard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListWizard.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListWizard.Images.SetKeyName(0, "wizard.bmp")
        'UiColorButtonDay
        Me.UiColorButtonDay.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonDay.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonDay.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButtonDay.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonDay.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonDay.ColorPicker.Name = ""
        Me.UiColorButtonDay.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDay.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonDay.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonDay.ColorPicker.TabIndex = 0
        Me.UiColorButtonDay.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.UiColorButtonDay.Location = New System.Drawing.Point(20, 34)
        Me.UiColorButtonDay.Name = "UiColorButtonDay"
        Me.UiColorButtonDay.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDay.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonDay.TabIndex = 124
        Me.UiColorButtonDay.UseColorName = False
        'ImageListNav
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListNav.Images.SetKeyName(0, "About.bmp")
        Me.ImageListNav.Images.SetKeyName(1, "ColorPaintBrush.bmp")
        Me.ImageListNav.Images.SetKeyName(2, "Layouts.bmp")
        Me.ImageListNav.Images.SetKeyName(3, "General.bmp")
        Me.ImageListNav.Images.SetKeyName(4, "Projects.jpg")
        Me.ImageListNav.Images.SetKeyName(5, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(6, "Help16.bmp")
        Me.ImageListNav.Images.SetKeyName(7, "TimeLine.bmp")
        Me.ImageListNav.Images.SetKeyName(8, "Schedule.bmp")
        Me.ImageListNav.Images.SetKeyName(9, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(10, "account.gif")
        Me.ImageListNav.Images.SetKeyName(11, "yellowCategory.gif")
        Me.ImageListNav.Images.SetKeyName(12, "Holiday.bmp")
        Me.ImageListNav.Images.SetKeyName(13, "Invitation.png")
        'Label43
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(10, 22)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(45, 13)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "Interval"
        'Label45
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(478, 102)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(98, 13)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "Interval Width (%)"
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(203, 22)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 13)
        Me.Label44.TabIndex = 10
        Me.Label44.Text = "Frequency"
        'cboBottomTierInterval
        Me.cboBottomTierInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBottomTierInterval.Location = New System.Drawing.Point(71, 18)
        Me.cboBottomTierInterval.Name = "cboBottomTierInterval"
        Me.cboBottomTierInterval.Size = New System.Drawing.Size(97, 21)
        Me.cboBottomTierInterval.TabIndex = 8
        'nudBottomTierCount
        Me.nudBottomTierCount.Location = New System.Drawing.Point(270, 18)
        Me.nudBottomTierCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBottomTierCount.Name = "nudBottomTierCount"
        Me.nudBottomTierCount.Size = New System.Drawing.Size(44, 21)
        Me.nudBottomTierCount.TabIndex = 13
        Me.nudBottomTierCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'cboTimescaleTiers
        Me.cboTimescaleTiers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimescaleTiers.Location = New System.Drawing.Point(96, 83)
        Me.cboTimescaleTiers.Name = "cboTimescaleTiers"
        Me.cboTimescaleTiers.Size = New System.Drawing.Size(96, 21)
        Me.cboTimescaleTiers.TabIndex = 20
        'cboMiddleTierFormat
        Me.cboMiddleTierFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMiddleTierFormat.Location = New System.Drawing.Point(408, 18)
        Me.cboMiddleTierFormat.Name = "cboMiddleTierFormat"
        Me.cboMiddleTierFormat.Size = New System.Drawing.Size(145, 21)
        Me.cboMiddleTierFormat.TabIndex = 8
        'grbBottomTier
        Me.grbBottomTier.BackColor = System.Drawing.Color.Transparent
        Me.grbBottomTier.Controls.Add(Me.cboBottomTierFormat)
        Me.grbBottomTier.Controls.Add(Me.Label42)
        Me.grbBottomTier.Controls.Add(Me.nudBottomTierCount)
        Me.grbBottomTier.Controls.Add(Me.Label43)
        Me.grbBottomTier.Controls.Add(Me.Label44)
        Me.grbBottomTier.Controls.Add(Me.cboBottomTierInterval)
        Me.grbBottomTier.Location = New System.Drawing.Point(96, 126)
        Me.grbBottomTier.Name = "grbBottomTier"
        Me.grbBottomTier.Size = New System.Drawing.Size(565, 48)
        Me.grbBottomTier.TabIndex = 17
        Me.grbBottomTier.TabStop = False
        Me.grbBottomTier.Text = "1st - Bottom Tier"
        'cboBottomTierFormat
        Me.cboBottomTierFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBottomTierFormat.Location = New System.Drawing.Point(408, 18)
        Me.cboBottomTierFormat.Name = "cboBottomTierFormat"
        Me.cboBottomTierFormat.Size = New System.Drawing.Size(145, 21)
        Me.cboBottomTierFormat.TabIndex = 8
        'Label42
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(353, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(45, 13)
        Me.Label42.TabIndex = 14
        Me.Label42.Text = "Format:"
        'ImageListGridEx
        Me.ImageListGridEx.ImageStream = CType(resources.GetObject("ImageListGridEx.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListGridEx.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListGridEx.Images.SetKeyName(0, "Gallanex.UI.Toolkit.EditTables.bmp")
        Me.ImageListGridEx.Images.SetKeyName(1, "Gallanex.UI.Toolkit.EditForm.bmp")
        Me.ImageListGridEx.Images.SetKeyName(2, "Gallanex.UI.Toolkit.EditInterface.bmp")
        Me.ImageListGridEx.Images.SetKeyName(3, "ACT_Activity_Types.bmp")
        Me.ImageListGridEx.Images.SetKeyName(4, "Act.UI.ITaskView.ico")
        Me.ImageListGridEx.Images.SetKeyName(5, "Gallanex.UI.CalendarProjects.ico")
        Me.ImageListGridEx.Images.SetKeyName(6, "Gallanex.UI.Toolkit.ExtendedSetting.bmp")
        Me.ImageListGridEx.Images.SetKeyName(7, "Gallanex.UI.Toolkit.EditForm2.bmp")
        Me.ImageListGridEx.Images.SetKeyName(8, "CalendarViewPlus32.bmp")
        'fontDialog1
        Me.fontDialog1.FontMustExist = True
        'cldStyle
        Me.cldStyle.AnyColor = True
        'btnPaper
        Me.btnPaper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPaper.Location = New System.Drawing.Point(359, 11)
        Me.btnPaper.Name = "btnPaper"
        Me.btnPaper.Size = New System.Drawing.Size(80, 24)
        Me.btnPaper.TabIndex = 15
        Me.btnPaper.Text = "Paper"
        Me.btnPaper.Visible = False
        'UiColorButtonDayNon
        Me.UiColorButtonDayNon.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonDayNon.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonDayNon.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButtonDayNon.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonDayNon.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonDayNon.ColorPicker.Name = ""
        Me.UiColorButtonDayNon.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDayNon.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonDayNon.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonDayNon.ColorPicker.TabIndex = 0
        Me.UiColorButtonDayNon.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.UiColorButtonDayNon.Location = New System.Drawing.Point(150, 34)
        Me.UiColorButtonDayNon.Name = "UiColorButtonDayNon"
        Me.UiColorButtonDayNon.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDayNon.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonDayNon.TabIndex = 127
        Me.UiColorButtonDayNon.UseColorName = False
        'UiColorButtonMonth
        Me.UiColorButtonMonth.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonMonth.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonMonth.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButtonMonth.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonMonth.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonMonth.ColorPicker.Name = ""
        Me.UiColorButtonMonth.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonth.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonMonth.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonMonth.ColorPicker.TabIndex = 0
        Me.UiColorButtonMonth.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.UiColorButtonMonth.Location = New System.Drawing.Point(410, 34)
        Me.UiColorButtonMonth.Name = "UiColorButtonMonth"
        Me.UiColorButtonMonth.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonth.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonMonth.TabIndex = 126
        Me.UiColorButtonMonth.UseColorName = False
        'uiBtnCancel
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(747, 11)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "&Cancel"
        'ImageListTab
        Me.ImageListTab.ImageStream = CType(resources.GetObject("ImageListTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTab.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListTab.Images.SetKeyName(0, "Cal_Schedule.png")
        Me.ImageListTab.Images.SetKeyName(1, "Cal_MultiColumn.png")
        Me.ImageListTab.Images.SetKeyName(2, "Cal_TimeLine.png")
        Me.ImageListTab.Images.SetKeyName(3, "Cal_General.png")
        Me.ImageListTab.Images.SetKeyName(4, "Cal_Holidays.png")
        Me.ImageListTab.Images.SetKeyName(5, "Dsgn_Style.png")
        Me.ImageListTab.Images.SetKeyName(6, "Cal_Project.png")
        'TabSchedule
        Me.TabSchedule.Controls.Add(Me.GroupControl1)
        Me.TabSchedule.Controls.Add(Me.pnlScheduleDayWeek)
        Me.TabSchedule.Controls.Add(Me.pnlScheduleWeekMonth)
        Me.TabSchedule.ImageIndex = 0
        Me.TabSchedule.Name = "TabSchedule"
        Me.TabSchedule.Size = New System.Drawing.Size(735, 466)
        Me.TabSchedule.Text = "  Schedule"
        'GroupControl1
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.Controls.Add(Me.chkLockFilterPanels)
        Me.GroupControl1.Controls.Add(Me.chkShowCleared)
        Me.GroupControl1.Controls.Add(Me.chkShowOutlookTasks)
        Me.GroupControl1.Controls.Add(Me.chkHideTimeless)
        Me.GroupControl1.Controls.Add(Me.chkShowPrivate)
        Me.GroupControl1.Controls.Add(Me.chkUseACTColors)
        Me.GroupControl1.Location = New System.Drawing.Point(20, 20)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(700, 76)
        Me.GroupControl1.TabIndex = 44
        Me.GroupControl1.Text = "Options"
        'chkLockFilterPanels
        Me.chkLockFilterPanels.Location = New System.Drawing.Point(345, 28)
        Me.chkLockFilterPanels.Name = "chkLockFilterPanels"
        Me.chkLockFilterPanels.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLockFilterPanels.Properties.Appearance.Options.UseBackColor = True
        Me.chkLockFilterPanels.Properties.Caption = "Disable panel drag and drop"
        Me.chkLockFilterPanels.Size = New System.Drawing.Size(160, 19)
        Me.chkLockFilterPanels.TabIndex = 11
        'chkShowCleared
        Me.chkShowCleared.Location = New System.Drawing.Point(31, 28)
        Me.chkShowCleared.Name = "chkShowCleared"
        Me.chkShowCleared.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCleared.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowCleared.Properties.Caption = "Show Cleared"
        Me.chkShowCleared.Size = New System.Drawing.Size(106, 19)
        Me.chkShowCleared.TabIndex = 9
        'chkShowOutlookTasks
        Me.chkShowOutlookTasks.Location = New System.Drawing.Point(175, 52)
        Me.chkShowOutlookTasks.Name = "chkShowOutlookTasks"
        Me.chkShowOutlookTasks.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOutlookTasks.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowOutlookTasks.Properties.Caption = "Show Outlook Tasks"
        Me.chkShowOutlookTasks.Size = New System.Drawing.Size(147, 19)
        Me.chkShowOutlookTasks.TabIndex = 13
        'chkHideTimeless
        Me.chkHideTimeless.Location = New System.Drawing.Point(175, 28)
        Me.chkHideTimeless.Name = "chkHideTimeless"
        Me.chkHideTimeless.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideTimeless.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideTimeless.Properties.Caption = "Hide Timeless"
        Me.chkHideTimeless.Size = New System.Drawing.Size(140, 19)
        Me.chkHideTimeless.TabIndex = 14
        'chkShowPrivate
        Me.chkShowPrivate.Location = New System.Drawing.Point(31, 52)
        Me.chkShowPrivate.Name = "chkShowPrivate"
        Me.chkShowPrivate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPrivate.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowPrivate.Properties.Caption = "Show Private"
        Me.chkShowPrivate.Size = New System.Drawing.Size(89, 19)
        Me.chkShowPrivate.TabIndex = 10
        'chkUseACTColors
        Me.chkUseACTColors.Location = New System.Drawing.Point(345, 52)
        Me.chkUseACTColors.Name = "chkUseACTColors"
        Me.chkUseACTColors.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseACTColors.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseACTColors.Properties.Caption = "Use ACT's Internal Colors"
        Me.chkUseACTColors.Size = New System.Drawing.Size(155, 19)
        Me.chkUseACTColors.TabIndex = 12
        'pnlScheduleDayWeek
        Me.pnlScheduleDayWeek.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.Options.UseBackColor = True
        Me.pnlScheduleDayWeek.Appearance.Options.UseBorderColor = True
        Me.pnlScheduleDayWeek.Controls.Add(Me.clcStartTime)
        Me.pnlScheduleDayWeek.Controls.Add(Me.label3)
        Me.pnlScheduleDayWeek.Controls.Add(Me.cboHourFormat)
        Me.pnlScheduleDayWeek.Controls.Add(Me.lblBannerHeight)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label12)
        Me.pnlScheduleDayWeek.Controls.Add(Me.lblTimeIncrements)
        Me.pnlScheduleDayWeek.Controls.Add(Me.clcEndTime)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label19)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label9)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label63)
        Me.pnlScheduleDayWeek.Controls.Add(Me.label4)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label18)
        Me.pnlScheduleDayWeek.Controls.Add(Me.radBtn24)
        Me.pnlScheduleDayWeek.Controls.Add(Me.cboDayEndHour)
        Me.pnlScheduleDayWeek.Controls.Add(Me.uitbarBannerHeight)
        Me.pnlScheduleDayWeek.Controls.Add(Me.cboDayStartHour)
        Me.pnlScheduleDayWeek.Controls.Add(Me.label5)
        Me.pnlScheduleDayWeek.Controls.Add(Me.radBtn12)
        Me.pnlScheduleDayWeek.Controls.Add(Me.uitbarTimeIncrements)
        Me.pnlScheduleDayWeek.Location = New System.Drawing.Point(20, 110)
        Me.pnlScheduleDayWeek.Name = "pnlScheduleDayWeek"
        Me.pnlScheduleDayWeek.Size = New System.Drawing.Size(700, 127)
        Me.pnlScheduleDayWeek.TabIndex = 2
        Me.pnlScheduleDayWeek.Text = "Layout for Day and Week View"
        'clcStartTime
        Me.clcStartTime.CustomFormat = "h:mm tt"
        Me.clcStartTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.clcStartTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.clcStartTime.Location = New System.Drawing.Point(94, 38)
        Me.clcStartTime.Name = "clcStartTime"
        Me.clcStartTime.ShowDropDown = False
        Me.clcStartTime.ShowUpDown = True
        Me.clcStartTime.Size = New System.Drawing.Size(107, 21)
        Me.clcStartTime.TabIndex = 13
        Me.clcStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        'label3
        Me.label3.AutoSize = True
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Location = New System.Drawing.Point(23, 39)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(59, 13)
        Me.label3.TabIndex = 12
        Me.label3.Text = "Work Start"
        'cboHourFormat
        Me.cboHourFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHourFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboHourFormat.Items.AddRange(New Object() {"9:00 AM", "9 AM", "9am", "9a"})
        Me.cboHourFormat.Location = New System.Drawing.Point(304, 97)
        Me.cboHourFormat.Name = "cboHourFormat"
        Me.cboHourFormat.Size = New System.Drawing.Size(107, 21)
        Me.cboHourFormat.TabIndex = 43
        'lblBannerHeight
        Me.lblBannerHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblBannerHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblBannerHeight.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblBannerHeight.Location = New System.Drawing.Point(510, 31)
        Me.lblBannerHeight.Name = "lblBannerHeight"
        Me.lblBannerHeight.Size = New System.Drawing.Size(139, 11)
        Me.lblBannerHeight.TabIndex = 21
        Me.lblBannerHeight.Text = "6 Timeless Activities"
        Me.lblBannerHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(13, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Time Format"
        'lblTimeIncrements
        Me.lblTimeIncrements.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeIncrements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblTimeIncrements.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTimeIncrements.Location = New System.Drawing.Point(527, 81)
        Me.lblTimeIncrements.Name = "lblTimeIncrements"
        Me.lblTimeIncrements.Size = New System.Drawing.Size(94, 11)
        Me.lblTimeIncrements.TabIndex = 41
        Me.lblTimeIncrements.Text = "30 Minutes"
        Me.lblTimeIncrements.TextAlign = System.Drawing.ContentAlignment.TopRight
        'clcEndTime
        Me.clcEndTime.CustomFormat = "h:mm tt"
        Me.clcEndTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.clcEndTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.clcEndTime.Location = New System.Drawing.Point(94, 65)
        Me.clcEndTime.Name = "clcEndTime"
        Me.clcEndTime.ShowDropDown = False
        Me.clcEndTime.ShowUpDown = True
        Me.clcEndTime.Size = New System.Drawing.Size(107, 21)
        Me.clcEndTime.TabIndex = 17
        Me.clcEndTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(245, 36)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 13)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "Day Start"
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(483, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Timeless:"
        'Label63
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(225, 101)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(67, 13)
        Me.Label63.TabIndex = 42
        Me.Label63.Text = "Hour Format"
        'label4
        Me.label4.AutoSize = True
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Location = New System.Drawing.Point(30, 69)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(53, 13)
        Me.label4.TabIndex = 16
        Me.label4.Text = "Work End"
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(248, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Day End"
        'radBtn24
        Me.radBtn24.AutoSize = True
        Me.radBtn24.BackColor = System.Drawing.Color.Transparent
        Me.radBtn24.Location = New System.Drawing.Point(151, 99)
        Me.radBtn24.Name = "radBtn24"
        Me.radBtn24.Size = New System.Drawing.Size(51, 17)
        Me.radBtn24.TabIndex = 37
        Me.radBtn24.Text = "24 Hr"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
