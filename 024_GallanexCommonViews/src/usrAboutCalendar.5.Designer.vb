Partial Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutCalendar))
        Me.btnPrintDayFont = New Janus.Windows.EditControls.UIButton
        Me.btnHeading = New Janus.Windows.EditControls.UIButton
        Me.btnPrintWeekFont = New Janus.Windows.EditControls.UIButton
        Me.btnPrintMonthFont = New Janus.Windows.EditControls.UIButton
        Me.UiChkHideIconAndText = New Janus.Windows.EditControls.UICheckBox
        Me.lblNumberOfWeeks = New System.Windows.Forms.Label
        Me.lblAppointmentHeight = New System.Windows.Forms.Label
        Me.ImageListPlusMinus = New System.Windows.Forms.ImageList(Me.components)
        Me.uitbarNumberOfWeeks = New Janus.Windows.EditControls.UITrackBar
        Me.uitbarAppointmentHeight = New Janus.Windows.EditControls.UITrackBar
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkCompressWeenEnds = New System.Windows.Forms.CheckBox
        Me.UiChkHideTime = New Janus.Windows.EditControls.UICheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboHourFormat = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.lblTimeIncrements = New System.Windows.Forms.Label
        Me.lblBannerHeight = New System.Windows.Forms.Label
        Me.uitbarBannerHeight = New Janus.Windows.EditControls.UITrackBar
        Me.radBtn24 = New System.Windows.Forms.RadioButton
        Me.radBtn12 = New System.Windows.Forms.RadioButton
        Me.uitbarTimeIncrements = New Janus.Windows.EditControls.UITrackBar
        Me.cboDayEndHour = New System.Windows.Forms.ComboBox
        Me.clcStartTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cboDayStartHour = New System.Windows.Forms.ComboBox
        Me.label5 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.clcEndTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblDayViewFont = New System.Windows.Forms.Label
        Me.lblMonthFont = New System.Windows.Forms.Label
        Me.lblWeekFont = New System.Windows.Forms.Label
        Me.lblDayFont = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblPrintDateHeadingFont = New System.Windows.Forms.Label
        Me.lblPrintMonthFont = New System.Windows.Forms.Label
        Me.lblPrintWeekFont = New System.Windows.Forms.Label
        Me.lblPrintDayFont = New System.Windows.Forms.Label
        Me.chkUniquePanelsPosition = New System.Windows.Forms.CheckBox
        Me.btnDayViewFont = New Janus.Windows.EditControls.UIButton
        Me.lblDayViewColor = New System.Windows.Forms.Label
        Me.btnDayViewColor = New Janus.Windows.EditControls.UIButton
        Me.Label48 = New System.Windows.Forms.Label
        Me.lblMonthColor = New System.Windows.Forms.Label
        Me.btnDayFont = New Janus.Windows.EditControls.UIButton
        Me.label8 = New System.Windows.Forms.Label
        Me.lblDayColor = New System.Windows.Forms.Label
        Me.btnMonthFont = New Janus.Windows.EditControls.UIButton
        Me.btnDayColor = New Janus.Windows.EditControls.UIButton
        Me.label6 = New System.Windows.Forms.Label
        Me.btnMonthColor = New Janus.Windows.EditControls.UIButton
        Me.label7 = New System.Windows.Forms.Label
        Me.lblWeekColor = New System.Windows.Forms.Label
        Me.btnWeekfont = New Janus.Windows.EditControls.UIButton
        Me.btnWeekColor = New Janus.Windows.EditControls.UIButton
        Me.lblSuperTooltipFont = New System.Windows.Forms.Label
        Me.btnSuperTooltipFont = New Janus.Windows.EditControls.UIButton
        Me.UiChkGradientFill = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkFloat = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkSharedPreferences = New Janus.Windows.EditControls.UICheckBox
        Me.txtPreferenceFolderPaths = New System.Windows.Forms.TextBox
        Me.lblTimerInterval = New System.Windows.Forms.Label
        Me.uitbarTimerInterval = New Janus.Windows.EditControls.UITrackBar
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox
        Me.lblBkgTentativeColor = New System.Windows.Forms.Label
        Me.btnTentativeColor = New System.Windows.Forms.Button
        Me.lblBkgAcceptedColor = New System.Windows.Forms.Label
        Me.btnAcceptedColor = New System.Windows.Forms.Button
        Me.chkInvitationShow = New System.Windows.Forms.CheckBox
        Me.chkInvitationAccept = New System.Windows.Forms.CheckBox
        Me.chkInvitationStatus = New System.Windows.Forms.CheckBox
        Me.ChkInvitationAcceptedColor = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.ChkInvitationTentativeColor = New System.Windows.Forms.CheckBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.cboFirstDay = New System.Windows.Forms.ComboBox
        Me.cboFirstWeek = New System.Windows.Forms.ComboBox
        Me.chkSunday = New System.Windows.Forms.CheckBox
        Me.label2 = New System.Windows.Forms.Label
        Me.chkMonday = New System.Windows.Forms.CheckBox
        Me.label1 = New System.Windows.Forms.Label
        Me.chkTuesday = New System.Windows.Forms.CheckBox
        Me.chkSaturday = New System.Windows.Forms.CheckBox
        Me.chkWednesday = New System.Windows.Forms.CheckBox
        Me.chkFriday = New System.Windows.Forms.CheckBox
        Me.chkThursday = New System.Windows.Forms.CheckBox
        Me.chkSelectionStyle = New System.Windows.Forms.CheckBox
        Me.chkAllowDrop = New System.Windows.Forms.CheckBox
        Me.chkWeekNumbers = New System.Windows.Forms.CheckBox
        Me.chkBolden = New System.Windows.Forms.CheckBox
        Me.chkAppointmentStopDrag = New System.Windows.Forms.CheckBox
        Me.cboMouseDrag = New System.Windows.Forms.ComboBox
        Me.chkMouseDoubleClick = New System.Windows.Forms.CheckBox
        Me.cboMouseDoubleClick = New System.Windows.Forms.ComboBox
        Me.chkMouseDrag = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.UiColorButtonHoliday = New Janus.Windows.EditControls.UIColorButton
        Me.GridEX_Google = New Janus.Windows.GridEX.GridEX
        Me.Label13 = New System.Windows.Forms.Label
        Me.UiBtnFormatTimeLineView = New Janus.Windows.EditControls.UIButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.chkAutoAdjustTimeline = New System.Windows.Forms.CheckBox
        Me.nudHeight = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.grbTopTier = New System.Windows.Forms.GroupBox
        Me.cboTopTierFormat = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.nudTopTierCount = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.cboTopTierInterval = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.nudSize = New System.Windows.Forms.NumericUpDown
        Me.grbMiddleTier = New System.Windows.Forms.GroupBox
        Me.cboMiddleTierFormat = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.nudMiddleTierCount = New System.Windows.Forms.NumericUpDown
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.cboMiddleTierInterval = New System.Windows.Forms.ComboBox
        Me.cboTimescaleTiers = New System.Windows.Forms.ComboBox
        Me.grbBottomTier = New System.Windows.Forms.GroupBox
        Me.cboBottomTierFormat = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.nudBottomTierCount = New System.Windows.Forms.NumericUpDown
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.cboBottomTierInterval = New System.Windows.Forms.ComboBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.uiBtnManageActivities = New System.Windows.Forms.Button
        Me.ImageListGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.Label62 = New System.Windows.Forms.Label
        Me.LabelDesign = New System.Windows.Forms.Label
        Me.uiBtnDesignDataEntry = New System.Windows.Forms.Button
        Me.GridEXActivityTypesEdit = New Janus.Windows.GridEX.GridEX
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.uiBtnInterfaceOptons = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.uiBtnDataEntry = New System.Windows.Forms.Button
        Me.uiBtnTableStructure = New System.Windows.Forms.Button
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cboProjectCustomTable = New System.Windows.Forms.ComboBox
        Me.chkProjectMasterSwitch = New System.Windows.Forms.CheckBox
        Me.GridEXActivityTypesProjects = New Janus.Windows.GridEX.GridEX
        Me.Label28 = New System.Windows.Forms.Label
        Me.UiChkWeekMonthUniqCalendar = New Janus.Windows.EditControls.UICheckBox
        Me.chkDeductMasterSwitch = New System.Windows.Forms.CheckBox
        Me.UiChkDisplayWarning = New Janus.Windows.EditControls.UICheckBox
        Me.fontDialog1 = New System.Windows.Forms.FontDialog
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog
        Me.btnPaper = New Janus.Windows.EditControls.UIButton
        Me.pageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.cldStyle = New System.Windows.Forms.ColorDialog
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupPanel19 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.radStartupSelected = New System.Windows.Forms.RadioButton
        Me.radStartupLast = New System.Windows.Forms.RadioButton
        Me.radStartupNone = New System.Windows.Forms.RadioButton
        Me.cboRememberView = New System.Windows.Forms.ComboBox
        Me.GroupPanel21 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Label49 = New System.Windows.Forms.Label
        Me.GroupPanel22 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Label50 = New System.Windows.Forms.Label
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton
        Me.UiCheckBox1 = New Janus.Windows.EditControls.UICheckBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.UiComboBox1 = New Janus.Windows.EditControls.UIComboBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupPanel23 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Label57 = New System.Windows.Forms.Label
        Me.UiChkACTOLDDB = New Janus.Windows.EditControls.UICheckBox
        Me.GroupPanel24 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Label58 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.TabAbout = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelURLGallanex11 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkMasterSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.TabCalendar = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label33 = New System.Windows.Forms.Label
        Me.UiColorButtonMonthAlt = New Janus.Windows.EditControls.UIColorButton
        Me.UiColorButtonDayNon = New Janus.Windows.EditControls.UIColorButton
        Me.UiColorButtonMonth = New Janus.Windows.EditControls.UIColorButton
        Me.UiColorButtonWeek = New Janus.Windows.EditControls.UIColorButton
        Me.UiColorButtonDay = New Janus.Windows.EditControls.UIColorButton
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.TabColumns = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex7 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiChkOnlyActiveUsers = New System.Windows.Forms.CheckBox
        Me.uiChkColumnsTaskListFilter = New System.Windows.Forms.CheckBox
        Me.uiChkColumnsOnMonthly = New System.Windows.Forms.CheckBox
        Me.UiRadioAll = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioOpportunity = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioProject = New Janus.Windows.EditControls.UIRadioButton
        Me.uibtnManagerResources = New System.Windows.Forms.Button
        Me.UiRadioResources = New Janus.Windows.EditControls.UIRadioButton
        Me.uiBtnACTResources = New System.Windows.Forms.Button
        Me.UiRadioType = New Janus.Windows.EditControls.UIRadioButton
        Me.uiBtnColumnsMoveDown = New Janus.Windows.EditControls.UIButton
        Me.UiRadioUser = New Janus.Windows.EditControls.UIRadioButton
        Me.lbOrder = New System.Windows.Forms.ListBox
        Me.UiRadioPriorityName = New Janus.Windows.EditControls.UIRadioButton
        Me.uiBtnColumnsMoveUp = New Janus.Windows.EditControls.UIButton
        Me.grpPanelResouceTracking = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.UiChkDisplayMultipleResources = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkDisplayUnAssignedColumn = New Janus.Windows.EditControls.UICheckBox
        Me.TabTimeLine = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex8 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex9 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.TabInvitations = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex12 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.uichkUseSuperTooltips = New System.Windows.Forms.CheckBox
        Me.lblSuperTooltipFooterFont = New System.Windows.Forms.Label
        Me.btnSuperTooltipFooterFont = New Janus.Windows.EditControls.UIButton
        Me.uichkUseSuperTooltipsExtened = New System.Windows.Forms.CheckBox
        Me.uichkUseSuperTooltipsStanard = New System.Windows.Forms.CheckBox
        Me.UsrPanelUrlGallanex10 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.TabGeneral = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex13 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex16 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label11 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex15 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex14 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.TabProjects = New Janus.Windows.UI.Tab.UITabPage
        Me.btnAddTable = New System.Windows.Forms.Button
        Me.ImageListWizard = New System.Windows.Forms.ImageList(Me.components)
        Me.gpBoxProjectTable = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.gpBoxProjectEditActivity = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.TabRegistration = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex6 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnAdminPanel = New System.Windows.Forms.Button
        Me.lblRuntimeMode = New System.Windows.Forms.Label
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel
        Me.Label32 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.linkPurchase = New System.Windows.Forms.LinkLabel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridEX_Google, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbTopTier.SuspendLayout()
        CType(Me.nudTopTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbMiddleTier.SuspendLayout()
        CType(Me.nudMiddleTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBottomTier.SuspendLayout()
        CType(Me.nudBottomTierCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel19.SuspendLayout()
        Me.GroupPanel21.SuspendLayout()
        Me.GroupPanel22.SuspendLayout()
        Me.GroupPanel23.SuspendLayout()
        Me.GroupPanel24.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.TabAbout.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelURLGallanex11.SuspendLayout()
        Me.TabCalendar.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.TabColumns.SuspendLayout()
        Me.UsrPanelUrlGallanex7.SuspendLayout()
        Me.grpPanelResouceTracking.SuspendLayout()
        Me.TabTimeLine.SuspendLayout()
        Me.UsrPanelUrlGallanex8.SuspendLayout()
        Me.UsrPanelUrlGallanex9.SuspendLayout()
        Me.TabInvitations.SuspendLayout()
        Me.UsrPanelUrlGallanex12.SuspendLayout()
        Me.UsrPanelUrlGallanex10.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.UsrPanelUrlGallanex13.SuspendLayout()
        Me.UsrPanelUrlGallanex16.SuspendLayout()
        Me.UsrPanelUrlGallanex15.SuspendLayout()
        Me.UsrPanelUrlGallanex14.SuspendLayout()
        Me.TabProjects.SuspendLayout()
        Me.gpBoxProjectTable.SuspendLayout()
        Me.gpBoxProjectEditActivity.SuspendLayout()
        Me.TabRegistration.SuspendLayout()
        Me.UsrPanelUrlGallanex6.SuspendLayout()
        Me.usrPnlRegistration.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPrintDayFont
        '
        Me.btnPrintDayFont.Location = New System.Drawing.Point(9, 20)
        Me.btnPrintDayFont.Name = "btnPrintDayFont"
        Me.btnPrintDayFont.Size = New System.Drawing.Size(87, 23)
        Me.btnPrintDayFont.TabIndex = 0
        Me.btnPrintDayFont.Text = "Day &Font..."
        '
        'btnHeading
        '
        Me.btnHeading.BackColor = System.Drawing.SystemColors.Control
        Me.btnHeading.Location = New System.Drawing.Point(9, 100)
        Me.btnHeading.Name = "btnHeading"
        Me.btnHeading.Size = New System.Drawing.Size(87, 23)
        Me.btnHeading.TabIndex = 1
        Me.btnHeading.Text = "Date &Font"
        '
        'btnPrintWeekFont
        '
        Me.btnPrintWeekFont.Location = New System.Drawing.Point(9, 47)
        Me.btnPrintWeekFont.Name = "btnPrintWeekFont"
        Me.btnPrintWeekFont.Size = New System.Drawing.Size(87, 23)
        Me.btnPrintWeekFont.TabIndex = 0
        Me.btnPrintWeekFont.Text = "Week F&ont..."
        '
        'btnPrintMonthFont
        '
        Me.btnPrintMonthFont.Location = New System.Drawing.Point(9, 74)
        Me.btnPrintMonthFont.Name = "btnPrintMonthFont"
        Me.btnPrintMonthFont.Size = New System.Drawing.Size(87, 23)
        Me.btnPrintMonthFont.TabIndex = 0
        Me.btnPrintMonthFont.Text = "Month Fo&nt..."
        '
        'UiChkHideIconAndText
        '
        Me.UiChkHideIconAndText.AutoSize = True
        Me.UiChkHideIconAndText.BackColor = System.Drawing.Color.Transparent
        Me.UiChkHideIconAndText.Location = New System.Drawing.Point(20, 67)
        Me.UiChkHideIconAndText.Name = "UiChkHideIconAndText"
        Me.UiChkHideIconAndText.Size = New System.Drawing.Size(206, 18)
        Me.UiChkHideIconAndText.TabIndex = 44
        Me.UiChkHideIconAndText.Text = "Hide icons and text (Monthly Only)"
        '
        'lblNumberOfWeeks
        '
        Me.lblNumberOfWeeks.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfWeeks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblNumberOfWeeks.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblNumberOfWeeks.Location = New System.Drawing.Point(530, 80)
        Me.lblNumberOfWeeks.Name = "lblNumberOfWeeks"
        Me.lblNumberOfWeeks.Size = New System.Drawing.Size(92, 11)
        Me.lblNumberOfWeeks.TabIndex = 42
        Me.lblNumberOfWeeks.Text = "5 Weeks"
        Me.lblNumberOfWeeks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAppointmentHeight
        '
        Me.lblAppointmentHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblAppointmentHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblAppointmentHeight.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblAppointmentHeight.Location = New System.Drawing.Point(535, 32)
        Me.lblAppointmentHeight.Name = "lblAppointmentHeight"
        Me.lblAppointmentHeight.Size = New System.Drawing.Size(92, 11)
        Me.lblAppointmentHeight.TabIndex = 43
        Me.lblAppointmentHeight.Text = "x Pixels"
        Me.lblAppointmentHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImageListPlusMinus
        '
        Me.ImageListPlusMinus.ImageStream = CType(resources.GetObject("ImageListPlusMinus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusMinus.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListPlusMinus.Images.SetKeyName(0, "PlusSign.bmp")
        Me.ImageListPlusMinus.Images.SetKeyName(1, "MinusSign.bmp")
        '
        'uitbarNumberOfWeeks
        '
        Me.uitbarNumberOfWeeks.BackColor = System.Drawing.Color.Transparent
        Me.uitbarNumberOfWeeks.LargeChange = 1
        Me.uitbarNumberOfWeeks.Location = New System.Drawing.Point(549, 92)
        Me.uitbarNumberOfWeeks.Maximum = 6
        Me.uitbarNumberOfWeeks.Minimum = 1
        Me.uitbarNumberOfWeeks.Name = "uitbarNumberOfWeeks"
        Me.uitbarNumberOfWeeks.Size = New System.Drawing.Size(106, 22)
        Me.uitbarNumberOfWeeks.TabIndex = 31
        Me.uitbarNumberOfWeeks.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarNumberOfWeeks.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarNumberOfWeeks.Value = 5
        '
        'uitbarAppointmentHeight
        '
        Me.uitbarAppointmentHeight.BackColor = System.Drawing.Color.Transparent
        Me.uitbarAppointmentHeight.LargeChange = 1
        Me.uitbarAppointmentHeight.Location = New System.Drawing.Point(549, 46)
        Me.uitbarAppointmentHeight.Maximum = 44
        Me.uitbarAppointmentHeight.Minimum = 6
        Me.uitbarAppointmentHeight.Name = "uitbarAppointmentHeight"
        Me.uitbarAppointmentHeight.Size = New System.Drawing.Size(106, 23)
        Me.uitbarAppointmentHeight.TabIndex = 27
        Me.uitbarAppointmentHeight.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarAppointmentHeight.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarAppointmentHeight.Value = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(462, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Activity Height"
        '
        'chkCompressWeenEnds
        '
        Me.chkCompressWeenEnds.AutoSize = True
        Me.chkCompressWeenEnds.BackColor = System.Drawing.Color.Transparent
        Me.chkCompressWeenEnds.Location = New System.Drawing.Point(20, 90)
        Me.chkCompressWeenEnds.Name = "chkCompressWeenEnds"
        Me.chkCompressWeenEnds.Size = New System.Drawing.Size(141, 19)
        Me.chkCompressWeenEnds.TabIndex = 7
        Me.chkCompressWeenEnds.Text = "Compress weekends"
        Me.chkCompressWeenEnds.UseVisualStyleBackColor = False
        '
        'UiChkHideTime
        '
        Me.UiChkHideTime.AutoSize = True
        Me.UiChkHideTime.BackColor = System.Drawing.Color.Transparent
        Me.UiChkHideTime.Location = New System.Drawing.Point(20, 42)
        Me.UiChkHideTime.Name = "UiChkHideTime"
        Me.UiChkHideTime.Size = New System.Drawing.Size(194, 18)
        Me.UiChkHideTime.TabIndex = 2
        Me.UiChkHideTime.Text = "Hide time (Weekly and Monthly)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(438, 94)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 15)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Number of Weeks"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList2.Images.SetKeyName(0, "Gallanex.UI.Toolkit.EditTables.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Gallanex.UI.Toolkit.EditForm.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Gallanex.UI.Toolkit.EditInterface.bmp")
        Me.ImageList2.Images.SetKeyName(3, "Gallanex.UI.Toolkit.EditDateFields.bmp")
        Me.ImageList2.Images.SetKeyName(4, "CalendarViewPlus32.bmp")
        Me.ImageList2.Images.SetKeyName(5, "Schedule.bmp")
        Me.ImageList2.Images.SetKeyName(6, "Columns.ico")
        Me.ImageList2.Images.SetKeyName(7, "TimeLine.bmp")
        Me.ImageList2.Images.SetKeyName(8, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageList2.Images.SetKeyName(9, "ACT_Options.bmp")
        Me.ImageList2.Images.SetKeyName(10, "Holiday.bmp")
        Me.ImageList2.Images.SetKeyName(11, "Gallanex.UI.Toolkit.ico")
        Me.ImageList2.Images.SetKeyName(12, "QuickBooks_.jpg")
        Me.ImageList2.Images.SetKeyName(13, "PlusSign.bmp")
        Me.ImageList2.Images.SetKeyName(14, "MinusSign.bmp")
        '
        'cboHourFormat
        '
        Me.cboHourFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHourFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboHourFormat.Items.AddRange(New Object() {"9:00 AM", "9 AM", "9am", "9a"})
        Me.cboHourFormat.Location = New System.Drawing.Point(304, 97)
        Me.cboHourFormat.Name = "cboHourFormat"
        Me.cboHourFormat.Size = New System.Drawing.Size(107, 23)
        Me.cboHourFormat.TabIndex = 43
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(225, 101)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(76, 15)
        Me.Label63.TabIndex = 42
        Me.Label63.Text = "Hour Format"
        '
        'lblTimeIncrements
        '
        Me.lblTimeIncrements.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeIncrements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblTimeIncrements.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTimeIncrements.Location = New System.Drawing.Point(527, 86)
        Me.lblTimeIncrements.Name = "lblTimeIncrements"
        Me.lblTimeIncrements.Size = New System.Drawing.Size(94, 11)
        Me.lblTimeIncrements.TabIndex = 41
        Me.lblTimeIncrements.Text = "30 Minutes"
        Me.lblTimeIncrements.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBannerHeight
        '
        Me.lblBannerHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblBannerHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblBannerHeight.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblBannerHeight.Location = New System.Drawing.Point(510, 36)
        Me.lblBannerHeight.Name = "lblBannerHeight"
        Me.lblBannerHeight.Size = New System.Drawing.Size(139, 11)
        Me.lblBannerHeight.TabIndex = 21
        Me.lblBannerHeight.Text = "6 Timeless Activities"
        Me.lblBannerHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'uitbarBannerHeight
        '
        Me.uitbarBannerHeight.BackColor = System.Drawing.Color.Transparent
        Me.uitbarBannerHeight.LargeChange = 1
        Me.uitbarBannerHeight.Location = New System.Drawing.Point(549, 52)
        Me.uitbarBannerHeight.Maximum = 50
        Me.uitbarBannerHeight.Name = "uitbarBannerHeight"
        Me.uitbarBannerHeight.Size = New System.Drawing.Size(106, 23)
        Me.uitbarBannerHeight.TabIndex = 38
        Me.uitbarBannerHeight.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarBannerHeight.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarBannerHeight.Value = 6
        '
        'radBtn24
        '
        Me.radBtn24.AutoSize = True
        Me.radBtn24.BackColor = System.Drawing.Color.Transparent
        Me.radBtn24.Location = New System.Drawing.Point(151, 102)
        Me.radBtn24.Name = "radBtn24"
        Me.radBtn24.Size = New System.Drawing.Size(55, 19)
        Me.radBtn24.TabIndex = 37
        Me.radBtn24.Text = "24 Hr"
        Me.radBtn24.UseVisualStyleBackColor = False
        '
        'radBtn12
        '
        Me.radBtn12.AutoSize = True
        Me.radBtn12.BackColor = System.Drawing.Color.Transparent
        Me.radBtn12.Checked = True
        Me.radBtn12.Location = New System.Drawing.Point(94, 102)
        Me.radBtn12.Name = "radBtn12"
        Me.radBtn12.Size = New System.Drawing.Size(55, 19)
        Me.radBtn12.TabIndex = 36
        Me.radBtn12.TabStop = True
        Me.radBtn12.Text = "12 Hr"
        Me.radBtn12.UseVisualStyleBackColor = False
        '
        'uitbarTimeIncrements
        '
        Me.uitbarTimeIncrements.BackColor = System.Drawing.Color.Transparent
        Me.uitbarTimeIncrements.LargeChange = 1
        Me.uitbarTimeIncrements.Location = New System.Drawing.Point(549, 99)
        Me.uitbarTimeIncrements.Maximum = 5
        Me.uitbarTimeIncrements.Name = "uitbarTimeIncrements"
        Me.uitbarTimeIncrements.Size = New System.Drawing.Size(106, 23)
        Me.uitbarTimeIncrements.TabIndex = 35
        Me.uitbarTimeIncrements.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarTimeIncrements.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarTimeIncrements.Value = 3
        '
        'cboDayEndHour
        '
        Me.cboDayEndHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDayEndHour.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDayEndHour.Items.AddRange(New Object() {"12:00 AM", "1:00 AM", "2:00 AM", "3:00 AM", "4:00 AM", "5:00 AM", "6:00 AM", "7:00 AM", "8:00 AM", "9:00 AM", "10:00 AM", "11:00 AM", "12:00 PM", "1:00 PM", "2:00 PM", "3:00 PM", "4:00 PM", "5:00 PM", "6:00 PM", "7:00 PM", "8:00 PM", "9:00 PM", "10:00 PM", "11:00 PM", "12:00 AM"})
        Me.cboDayEndHour.Location = New System.Drawing.Point(304, 66)
        Me.cboDayEndHour.Name = "cboDayEndHour"
        Me.cboDayEndHour.Size = New System.Drawing.Size(107, 23)
        Me.cboDayEndHour.TabIndex = 34
        '
        'clcStartTime
        '
        Me.clcStartTime.CustomFormat = "h:mm tt"
        Me.clcStartTime.DateFormat = CType(4, Janus.Windows.CalendarCombo.DateFormat)
        Me.clcStartTime.DropDownCalendar.Name = ""
        Me.clcStartTime.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.clcStartTime.Location = New System.Drawing.Point(94, 45)
        Me.clcStartTime.Name = "clcStartTime"
        Me.clcStartTime.ShowDropDown = False
        Me.clcStartTime.ShowUpDown = True
        Me.clcStartTime.Size = New System.Drawing.Size(107, 21)
        Me.clcStartTime.TabIndex = 13
        Me.clcStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'cboDayStartHour
        '
        Me.cboDayStartHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDayStartHour.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDayStartHour.Items.AddRange(New Object() {"12:00 AM", "1:00 AM", "2:00 AM", "3:00 AM", "4:00 AM", "5:00 AM", "6:00 AM", "7:00 AM", "8:00 AM", "9:00 AM", "10:00 AM", "11:00 AM", "12:00 PM", "1:00 PM", "2:00 PM", "3:00 PM", "4:00 PM", "5:00 PM", "6:00 PM", "7:00 PM", "8:00 PM", "9:00 PM", "10:00 PM", "11:00 PM", "12:00 AM"})
        Me.cboDayStartHour.Location = New System.Drawing.Point(304, 40)
        Me.cboDayStartHour.Name = "cboDayStartHour"
        Me.cboDayStartHour.Size = New System.Drawing.Size(107, 23)
        Me.cboDayStartHour.TabIndex = 33
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.BackColor = System.Drawing.Color.Transparent
        Me.label5.Location = New System.Drawing.Point(472, 103)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(71, 15)
        Me.label5.TabIndex = 5
        Me.label5.Text = "Increments:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(248, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 15)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Day End"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Location = New System.Drawing.Point(23, 46)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(63, 15)
        Me.label3.TabIndex = 12
        Me.label3.Text = "Work Start"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(245, 41)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 15)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "Day Start"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Location = New System.Drawing.Point(30, 74)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(60, 15)
        Me.label4.TabIndex = 16
        Me.label4.Text = "Work End"
        '
        'clcEndTime
        '
        Me.clcEndTime.CustomFormat = "h:mm tt"
        Me.clcEndTime.DateFormat = CType(4, Janus.Windows.CalendarCombo.DateFormat)
        Me.clcEndTime.DropDownCalendar.Name = ""
        Me.clcEndTime.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.clcEndTime.Location = New System.Drawing.Point(94, 70)
        Me.clcEndTime.Name = "clcEndTime"
        Me.clcEndTime.ShowDropDown = False
        Me.clcEndTime.ShowUpDown = True
        Me.clcEndTime.Size = New System.Drawing.Size(107, 21)
        Me.clcEndTime.TabIndex = 17
        Me.clcEndTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(483, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Timeless:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(13, 105)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 15)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Time Format"
        '
        'lblDayViewFont
        '
        Me.lblDayViewFont.AutoSize = True
        Me.lblDayViewFont.BackColor = System.Drawing.Color.Transparent
        Me.lblDayViewFont.Location = New System.Drawing.Point(139, 158)
        Me.lblDayViewFont.Name = "lblDayViewFont"
        Me.lblDayViewFont.Size = New System.Drawing.Size(91, 15)
        Me.lblDayViewFont.TabIndex = 50
        Me.lblDayViewFont.Text = "lblDayViewFont"
        '
        'lblMonthFont
        '
        Me.lblMonthFont.AutoSize = True
        Me.lblMonthFont.BackColor = System.Drawing.Color.Transparent
        Me.lblMonthFont.Location = New System.Drawing.Point(139, 129)
        Me.lblMonthFont.Name = "lblMonthFont"
        Me.lblMonthFont.Size = New System.Drawing.Size(79, 15)
        Me.lblMonthFont.TabIndex = 49
        Me.lblMonthFont.Text = "lblMonthFont"
        '
        'lblWeekFont
        '
        Me.lblWeekFont.AutoSize = True
        Me.lblWeekFont.BackColor = System.Drawing.Color.Transparent
        Me.lblWeekFont.Location = New System.Drawing.Point(139, 99)
        Me.lblWeekFont.Name = "lblWeekFont"
        Me.lblWeekFont.Size = New System.Drawing.Size(75, 15)
        Me.lblWeekFont.TabIndex = 48
        Me.lblWeekFont.Text = "lblWeekFont"
        '
        'lblDayFont
        '
        Me.lblDayFont.AutoSize = True
        Me.lblDayFont.BackColor = System.Drawing.Color.Transparent
        Me.lblDayFont.Location = New System.Drawing.Point(139, 70)
        Me.lblDayFont.Name = "lblDayFont"
        Me.lblDayFont.Size = New System.Drawing.Size(65, 15)
        Me.lblDayFont.TabIndex = 47
        Me.lblDayFont.Text = "lblDayFont"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPrintDateHeadingFont)
        Me.GroupBox2.Controls.Add(Me.btnPrintDayFont)
        Me.GroupBox2.Controls.Add(Me.lblPrintMonthFont)
        Me.GroupBox2.Controls.Add(Me.btnPrintWeekFont)
        Me.GroupBox2.Controls.Add(Me.lblPrintWeekFont)
        Me.GroupBox2.Controls.Add(Me.lblPrintDayFont)
        Me.GroupBox2.Controls.Add(Me.btnPrintMonthFont)
        Me.GroupBox2.Controls.Add(Me.btnHeading)
        Me.GroupBox2.Location = New System.Drawing.Point(429, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(249, 131)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Print font setting"
        '
        'lblPrintDateHeadingFont
        '
        Me.lblPrintDateHeadingFont.AutoSize = True
        Me.lblPrintDateHeadingFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintDateHeadingFont.Location = New System.Drawing.Point(105, 106)
        Me.lblPrintDateHeadingFont.Name = "lblPrintDateHeadingFont"
        Me.lblPrintDateHeadingFont.Size = New System.Drawing.Size(142, 15)
        Me.lblPrintDateHeadingFont.TabIndex = 54
        Me.lblPrintDateHeadingFont.Text = "lblPrintDateHeadingFont"
        '
        'lblPrintMonthFont
        '
        Me.lblPrintMonthFont.AutoSize = True
        Me.lblPrintMonthFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintMonthFont.Location = New System.Drawing.Point(105, 79)
        Me.lblPrintMonthFont.Name = "lblPrintMonthFont"
        Me.lblPrintMonthFont.Size = New System.Drawing.Size(104, 15)
        Me.lblPrintMonthFont.TabIndex = 53
        Me.lblPrintMonthFont.Text = "lblPrintMonthFont"
        '
        'lblPrintWeekFont
        '
        Me.lblPrintWeekFont.AutoSize = True
        Me.lblPrintWeekFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintWeekFont.Location = New System.Drawing.Point(105, 50)
        Me.lblPrintWeekFont.Name = "lblPrintWeekFont"
        Me.lblPrintWeekFont.Size = New System.Drawing.Size(100, 15)
        Me.lblPrintWeekFont.TabIndex = 52
        Me.lblPrintWeekFont.Text = "lblPrintWeekFont"
        '
        'lblPrintDayFont
        '
        Me.lblPrintDayFont.AutoSize = True
        Me.lblPrintDayFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintDayFont.Location = New System.Drawing.Point(105, 21)
        Me.lblPrintDayFont.Name = "lblPrintDayFont"
        Me.lblPrintDayFont.Size = New System.Drawing.Size(90, 15)
        Me.lblPrintDayFont.TabIndex = 51
        Me.lblPrintDayFont.Text = "lblPrintDayFont"
        '
        'chkUniquePanelsPosition
        '
        Me.chkUniquePanelsPosition.AutoSize = True
        Me.chkUniquePanelsPosition.BackColor = System.Drawing.Color.Transparent
        Me.chkUniquePanelsPosition.Location = New System.Drawing.Point(20, 40)
        Me.chkUniquePanelsPosition.Name = "chkUniquePanelsPosition"
        Me.chkUniquePanelsPosition.Size = New System.Drawing.Size(638, 19)
        Me.chkUniquePanelsPosition.TabIndex = 45
        Me.chkUniquePanelsPosition.Text = "Daily, Weekly, Work Week and Monthly Views each have their own panel positions fo" & _
            "r the filter and date selectors."
        Me.chkUniquePanelsPosition.UseVisualStyleBackColor = False
        '
        'btnDayViewFont
        '
        Me.btnDayViewFont.Location = New System.Drawing.Point(20, 152)
        Me.btnDayViewFont.Name = "btnDayViewFont"
        Me.btnDayViewFont.Size = New System.Drawing.Size(114, 25)
        Me.btnDayViewFont.TabIndex = 9
        Me.btnDayViewFont.Text = "Day View &Font..."
        '
        'lblDayViewColor
        '
        Me.lblDayViewColor.BackColor = System.Drawing.Color.White
        Me.lblDayViewColor.Location = New System.Drawing.Point(689, 158)
        Me.lblDayViewColor.Name = "lblDayViewColor"
        Me.lblDayViewColor.Size = New System.Drawing.Size(32, 14)
        Me.lblDayViewColor.TabIndex = 13
        Me.lblDayViewColor.Visible = False
        '
        'btnDayViewColor
        '
        Me.btnDayViewColor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDayViewColor.Location = New System.Drawing.Point(684, 154)
        Me.btnDayViewColor.Name = "btnDayViewColor"
        Me.btnDayViewColor.Size = New System.Drawing.Size(57, 21)
        Me.btnDayViewColor.TabIndex = 12
        Me.btnDayViewColor.Text = "..."
        Me.btnDayViewColor.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.btnDayViewColor.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Location = New System.Drawing.Point(308, 99)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(58, 15)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "Off Hours"
        '
        'lblMonthColor
        '
        Me.lblMonthColor.BackColor = System.Drawing.Color.White
        Me.lblMonthColor.Location = New System.Drawing.Point(689, 133)
        Me.lblMonthColor.Name = "lblMonthColor"
        Me.lblMonthColor.Size = New System.Drawing.Size(32, 14)
        Me.lblMonthColor.TabIndex = 8
        Me.lblMonthColor.Visible = False
        '
        'btnDayFont
        '
        Me.btnDayFont.Location = New System.Drawing.Point(20, 64)
        Me.btnDayFont.Name = "btnDayFont"
        Me.btnDayFont.Size = New System.Drawing.Size(114, 25)
        Me.btnDayFont.TabIndex = 0
        Me.btnDayFont.Text = "Day/Week &Font..."
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.BackColor = System.Drawing.Color.Transparent
        Me.label8.Location = New System.Drawing.Point(292, 149)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(74, 15)
        Me.label8.TabIndex = 6
        Me.label8.Text = "Month Color"
        '
        'lblDayColor
        '
        Me.lblDayColor.BackColor = System.Drawing.Color.White
        Me.lblDayColor.Location = New System.Drawing.Point(689, 80)
        Me.lblDayColor.Name = "lblDayColor"
        Me.lblDayColor.Size = New System.Drawing.Size(32, 14)
        Me.lblDayColor.TabIndex = 8
        Me.lblDayColor.Visible = False
        '
        'btnMonthFont
        '
        Me.btnMonthFont.Location = New System.Drawing.Point(20, 123)
        Me.btnMonthFont.Name = "btnMonthFont"
        Me.btnMonthFont.Size = New System.Drawing.Size(114, 25)
        Me.btnMonthFont.TabIndex = 0
        Me.btnMonthFont.Text = "Month Fo&nt..."
        '
        'btnDayColor
        '
        Me.btnDayColor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDayColor.Location = New System.Drawing.Point(684, 76)
        Me.btnDayColor.Name = "btnDayColor"
        Me.btnDayColor.Size = New System.Drawing.Size(57, 21)
        Me.btnDayColor.TabIndex = 7
        Me.btnDayColor.Text = "..."
        Me.btnDayColor.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.btnDayColor.Visible = False
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.BackColor = System.Drawing.Color.Transparent
        Me.label6.Location = New System.Drawing.Point(278, 75)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(88, 15)
        Me.label6.TabIndex = 6
        Me.label6.Text = "Working Hours"
        '
        'btnMonthColor
        '
        Me.btnMonthColor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMonthColor.Location = New System.Drawing.Point(684, 129)
        Me.btnMonthColor.Name = "btnMonthColor"
        Me.btnMonthColor.Size = New System.Drawing.Size(57, 21)
        Me.btnMonthColor.TabIndex = 7
        Me.btnMonthColor.Text = "..."
        Me.btnMonthColor.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.btnMonthColor.Visible = False
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.BackColor = System.Drawing.Color.Transparent
        Me.label7.Location = New System.Drawing.Point(296, 124)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(70, 15)
        Me.label7.TabIndex = 6
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
